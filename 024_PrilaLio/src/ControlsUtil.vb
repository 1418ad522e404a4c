' Shared helpers for the form and control classes: unit conversions that depend on design mode, a
' lookup of the innermost focused control, and recursive filling of accessible names.
Imports System.ComponentModel.Design
Imports System.Runtime.ExceptionServices

Friend Module ControlsUtil

    ''' <summary>
    ''' Divides by 15 only in design mode, so 150 gives 10 at design time and 150 at run time.
    ''' </summary>
    Public Function InTwips(ByVal value As Single) As Single
        If VBLibrary.VB6Utils.IsDesignMode Then
            Return (value / 15)
        Else
            Return value
        End If
    End Function

    Public Function RealActiveControl(parContainer As ContainerControl) As Control
        If parContainer Is Nothing Then Return Nothing
        Dim activeCtl As Control = parContainer.ActiveControl
        ' Descends while the focus sits in a VB6PictureBox, and returns a picture box that has no
        ' active control of its own. A container without an active control yields Nothing.
        While TypeOf activeCtl Is VBLibrary.VB6PictureBox
            Dim pic As VBLibrary.VB6PictureBox = CType(activeCtl, VBLibrary.VB6PictureBox)
            If CType(pic, ContainerControl).ActiveControl Is Nothing Then Exit While
            activeCtl = CType(pic, ContainerControl).ActiveControl
        End While
        Return activeCtl
    End Function

    ''' <summary>
    ''' Fills only empty names, adding the mainName_ prefix when one is given. Only a UserControl
    ''' passes its own name down: a UserControl uc holding txt yields "uc_txt", while a Panel's
    ''' children keep the outer prefix.
    ''' </summary>
    Public Sub SetAccessibleName(controls As System.Windows.Forms.Control.ControlCollection, mainName As String)
        For Each c As Control In controls
            If String.IsNullOrEmpty(c.AccessibleName) Then
                If String.IsNullOrEmpty(mainName) Then
                    c.AccessibleName = c.Name
                Else
                    c.AccessibleName = mainName & "_" & c.Name
                End If
            End If

            If c.Controls.Count > 0 Then
                If TypeOf c Is UserControl Then
                    SetAccessibleName(c.Controls, c.AccessibleName)
                Else
                    SetAccessibleName(c.Controls, mainName)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Works the other way round from InTwips: it scales by 15 only at run time, so 10 becomes 150,
    ''' and in design mode it passes the value through.
    ''' </summary>
    Public Function ToTwips(value As Integer) As Single
        If VBLibrary.VB6Utils.IsDesignMode Then
            Return value
        Else
            Return value * 15
        End If
    End Function

    Public Function ToPixel(value As Single) As Integer
        Return CInt(value / 15)
    End Function
End Module
