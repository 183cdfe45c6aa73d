' Holds private state for a dialog form built on a shared base form: a designer component
' container, a default header title and a list view column sorter.
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Win32
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ProfileEditorDialog
    Inherits VelmeNex.ZennoRia.UI.Windows.Forms.StandardForm

#Region "Private Member Variables"

    Private components As System.ComponentModel.IContainer
    Private _DefaultHeaderTitle As String
    Private _ListSorter As VelmeNex.ZennoRia.UI.Windows.Forms.ListViewColumnSorter

#End Region

End Class
