' Builds this form's controls, with the base flagged as initializing meanwhile.
Partial Class frmHierarquiaMenus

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
