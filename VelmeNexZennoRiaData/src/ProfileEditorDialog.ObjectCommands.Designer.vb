Imports VelmeNex.ZennoRia.UI.Windows.Forms
Partial Class ProfileEditorDialog
    Inherits StandardForm

    Friend WithEvents cmi_Profile_NewIndex As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sepProcedure As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdNewRelationship As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmi_Detail_EditRelationship As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Detail_DeleteRelationship As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DBERelationships As Business.DBERelationshipsBO
    Friend WithEvents cmdDeleteRelationship As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmi_Profile_NewRelationship As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdAddFileGroup As System.Windows.Forms.ToolStripButton
    Friend WithEvents sepIndex As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmi_Detail_EditFileGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Detail_DeleteFileGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdDeleteFileGroup As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmi_Profile_AddFileGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Detail_SetDefaultFileGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdAddDeploymentPackage As System.Windows.Forms.ToolStripButton
    Friend WithEvents sepDeployment As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdDeleteDeploymentPackage As System.Windows.Forms.ToolStripButton
    Friend WithEvents DBEDeploymentData As Business.DBEDeploymentDataBO
    Friend WithEvents cmi_Detail_EditDeploymentPackage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Detail_DeleteDeploymentPackage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Profile_AddDeploymentPackage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Detail_DeleteHistoryItems As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Detail_ClearHistory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sepHistory As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdDeleteHistoryItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdClearHistory As System.Windows.Forms.ToolStripButton
    Friend WithEvents MyWaitWindow As Messaging.WaitWindow
    Friend WithEvents DBEIndexFields As Business.DBEIndexFieldsBO
    Friend WithEvents DBEDataFiles As Business.DBEDataFilesBO
    Friend WithEvents cmdPackageForInstall As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdDeployToServer As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusStrip1 As ThemedStatusStrip
    Friend WithEvents lblItemCount As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents DBEViews As Business.DBEViewsBO
    Friend WithEvents sepView As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdNewView As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdDeleteView As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmi_Detail_EditView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Detail_DeleteView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Profile_NewView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Profile_EditView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Profile_DeleteView As System.Windows.Forms.ToolStripMenuItem
End Class
