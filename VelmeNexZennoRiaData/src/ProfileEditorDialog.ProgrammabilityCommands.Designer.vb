Partial Class ProfileEditorDialog
    Inherits VelmeNex.ZennoRia.UI.Windows.Forms.StandardForm

    Friend WithEvents cmi_Detail_NewTable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Detail_NewSep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmi_Detail_NewIndex As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Detail_TableProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Detail_DeleteTable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Detail_NewFileGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Detail_NewDeploymentPackage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Detail_NewView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Detail_NewRelationship As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DBEViewIndexes As VelmeNex.ZennoRia.Business.DBEViewIndexesBO
    Friend WithEvents DBEViewIndexFields As VelmeNex.ZennoRia.Business.DBEViewIndexFieldsBO
    Friend WithEvents cmi_Detail_NewProcedure As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Detail_EditProcedure As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Detail_DeleteProcedure As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DBEProcedures As VelmeNex.ZennoRia.Business.DBEProceduresBO
    Friend WithEvents cmi_Profile_NewProcedure As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdNewProcedure As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdDeleteProcedure As System.Windows.Forms.ToolStripButton
    Friend WithEvents sepRelationship As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdShowAutoGenProcedures As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmi_Detail_ShowAutoGenProcedures As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Detail_NewAssembly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Detail_EditAssembly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Detail_DeleteAssembly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DBEAssemblies As VelmeNex.ZennoRia.Business.DBEAssembliesBO
    Friend WithEvents sepAssembly As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdNewAssembly As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdDeleteAssembly As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmi_Profile_NewAssembly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Detail_CopyTableTo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Profile_CopyTableTo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Profile_DeploymentPackageWizard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdPackageWizard As System.Windows.Forms.ToolStripButton
    Friend WithEvents sepFunctions As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdNewFunction As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdDeleteFunction As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmi_Profile_NewFunction As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Detail_NewFunction As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Detail_EditFunction As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Detail_DeleteFunction As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DBEFunctions As VelmeNex.ZennoRia.Business.DBEFunctionsBO
    Friend WithEvents DBEScripts As VelmeNex.ZennoRia.Business.DBEScriptsBO
    Friend WithEvents cmdAddScript As System.Windows.Forms.ToolStripButton
End Class
