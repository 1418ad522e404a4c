' The constructor builds the form by running InitializeComponent while the inherited
' ObjectIsInitializing flag is true, then clearing it.
Imports VBLibrary.VBUtils.Funcoes
Imports System.Windows.Forms
Imports PrilaLio.SUForm
Imports PrilaLio.SUComboBox
Imports PrilaLio.SUTextBox
Partial Public Class frmHierarquiaMenus 'Form herdeiro

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
