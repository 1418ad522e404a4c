' Panel class that adds nothing to its VB6SSPanel base.
Imports System.ComponentModel.Design
Imports VBLibrary
Public Class SUSSPanel
    Inherits VB6SSPanel


End Class
