' Declares two more command buttons and two labels on frmConsultaProcessos, a form deriving from
' PrilaLio.SUForm.
Option Strict Off
Option Explicit On

Imports IXRORA.Dominio
Imports IXRORA.Controlador
Imports TORRAVO.Utils
Imports System.Drawing.Printing
Imports LannoLia

Partial Friend Class frmConsultaProcessos
    Inherits PrilaLio.SUForm

    Public WithEvents cmdV As PrilaLio.SUCommandButton
    Public WithEvents cmdM As PrilaLio.SUCommandButton
    Public WithEvents Label66 As PrilaLio.SULabel
    Public WithEvents Label65 As PrilaLio.SULabel
End Class
