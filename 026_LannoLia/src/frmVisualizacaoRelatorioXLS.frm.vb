' A one-shot form that lets the user pick a spreadsheet file and opens it in an external
' application. Form_Load reads the user's inPlanilha setting to decide whether Excel or
' LibreOffice is offered first. It then shows the open dialog and sends the file by its extension
' either to Excel as a print preview or to LibreOffice as a read-only document. Form_Activate then
' unloads the form, so nothing of it stays open afterwards. The caller's current drive and
' directory are saved at the start and put back on every exit.
Option Explicit On

Imports System.IO
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods
Imports VisualBasic6_Support

Partial Public Class frmVisualizacaoRelatorioXLS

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

    ''' <summary>
    ''' Activate is raised after Load has finished, so all the work is done by the time the form
    ''' would appear, and it closes at once.
    ''' </summary>
    Private Sub Form_Activate() Handles MyBase.Activate

        Unload6(Me)

    End Sub

    Private Sub Form_Load() Handles MyBase.Load

        Dim strFile As String

        Dim objWorksheet As Object
        Dim rst As DAORecordset
        Dim strDir As String

        Dim oServiceManager = Nothing
        Dim oCoreReflection = Nothing
        Dim oDesktop = Nothing

        Dim oStructHolder = Nothing
        Dim oMemberHolder = Nothing

        Dim oComponent = Nothing
        Dim args(2)

        Dim strExtensao As String
        Dim shtPlanilha As Short

        On Error GoTo ErrorHandler

        Call supAtribuiIcone(Me)

        ' Excel is the default. Only a stored inPlanilha of exactly 2 switches to LibreOffice, and
        ' a failed query or a missing row keeps 1.
        shtPlanilha = 1

        ' The directory is saved before ChDir so that every exit can restore it. Because InitDir
        ' reads CurDir6 after the change, the dialog opens in the application folder.
        strDir = CurDir6("")
        ChDir(App6.Path)

        ' The recordset is closed only inside this branch, because it is filled only when the
        ' query succeeds.
        If xxxConsulta_Usuario_inPlanilha(glbCdUsuario, rst) Then

            If Not rst.EOF Then
                If rst("inPlanilha").Value = 2 Then
                    shtPlanilha = 2
                End If
            End If

            rst.Close()
        End If

        dlgSelectFile.DialogTitle = "Abrir Planilha..."
        dlgSelectFile.InitDir = CurDir6("")

        ' Both filter strings list the same three entries in a different order. FilterIndex 1
        ' therefore preselects the user's preferred type.
        If shtPlanilha = 2 Then

            dlgSelectFile.Filter = "LibreOffice (*.swc)|*.swc|Microsoft Excel (*.xls)|*.xls|Todos os arquivos (*.*)|*.*"
            dlgSelectFile.DefaultExt = ".swc"
            dlgSelectFile.FileName = "*.swc"

        ElseIf shtPlanilha = 1 Then

            dlgSelectFile.Filter = "Microsoft Excel (*.xls)|*.xls|LibreOffice (*.swc)|*.swc|Todos os arquivos (*.*)|*.*"
            dlgSelectFile.DefaultExt = ".xls"
            dlgSelectFile.FileName = "*.xls"

        End If

        dlgSelectFile.FilterIndex = 1
        dlgSelectFile.CancelError = True

        dlgSelectFile.Flags = 4096

        ' With CancelError set, cancelling the dialog raises an error. Resume Next lets the code
        ' test its number instead of jumping to ErrorHandler.
        On Error Resume Next
        dlgSelectFile.ShowOpen()

        If Err.Number = 32755 Then
            ' Left(strDir, 2) is the drive part, for example "C:" from "C:\Dados". The drive has
            ' to be changed as well as the directory to get back fully.
            ChDrive(Strings.Left(strDir, 2))
            ChDir(strDir)
            Exit Sub
        End If

        On Error GoTo ErrorHandler

        strFile = dlgSelectFile.FileName

        ' Only the last three characters decide the branch, compared without regard to case.
        ' "REL.XLS" goes to Excel, while "rel.xlsx" gives "lsx" and opens nothing.
        strExtensao = Strings.Right(strFile, 3)

        If StrComp(strExtensao, "XLS", vbTextCompare) = 0 Then

            Dim oExcel = CreateObject6("Excel.Application", "")

            ' A failed Open, for example because the password does not match, leaves biFalse as
            ' Nothing instead of jumping to the handler. The message below relies on that.
            On Error Resume Next
            Dim biFalse = oExcel.Workbooks.Open(FileName:=strFile, Password:="<SENHA_PLANILHA>", WriteResPassword:="<SENHA_ESCRITA>")
            On Error GoTo ErrorHandler

            If biFalse Is Nothing Then
                Call supSMsgBox("A senha não confere. O arquivo não será aberto.", vbExclamation)
            Else

                objWorksheet = biFalse.ActiveSheet

                ' Excel is made visible so the print preview can be seen. The workbook is closed
                ' as soon as the PrintPreview call returns.
                oExcel.Visible = True

                biFalse.PrintPreview

                biFalse.Close()
                biFalse = Nothing


            End If

            ' Quit runs whether or not the workbook opened, so the Excel instance is always shut
            ' down.
            oExcel.Quit()
            oExcel = Nothing

        ElseIf StrComp(strExtensao, "SWC", vbTextCompare) = 0 Then

            ' The hourglass stays until the arrow is set again after the load loop, or in
            ' ErrorHandler.
            Me.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            oServiceManager = CreateObject6("com.sun.star.ServiceManager", "")

            oCoreReflection = oServiceManager.CreateInstance("com.sun.star.reflection.CoreReflection")
            oDesktop = oServiceManager.CreateInstance("com.sun.star.frame.Desktop")

            ' CoreReflection supplies the PropertyValue struct type. Each CreateObject call puts a
            ' fresh struct in oMemberHolder, which is filled in and stored in args before the next
            ' call replaces it.
            oStructHolder = oCoreReflection.forName("com.sun.star.beans.PropertyValue")

            oStructHolder.CreateObject(oMemberHolder)
            oMemberHolder.Name = "Password"
            oMemberHolder.Value = "<SENHA_PLANILHA>"
            args(0) = oMemberHolder
            oStructHolder.CreateObject(oMemberHolder)
            oMemberHolder.Name = "ReadOnly"
            oMemberHolder.Value = True
            args(1) = oMemberHolder
            oStructHolder.CreateObject(oMemberHolder)
            oMemberHolder.Name = "Preview"
            oMemberHolder.Value = False
            args(2) = oMemberHolder

            strFile = "file:///" & Replace(strFile, "\", "/")

            ' "_blank" asks LibreOffice to open the document in a new frame, using the three
            ' properties built above.
            oComponent = oDesktop.loadComponentFromURL(strFile, "_blank", 0, args)
            args(0) = Nothing
            args(1) = Nothing
            args(2) = Nothing

            oComponent.CurrentController.Frame.ContainerWindow.toFront()

            ' This polls every 300 ms until Sheets is no longer empty. Any error while reading it
            ' ends the wait instead of looping forever.
            On Error Resume Next

            Do Until Not IsEmpty6(oComponent.Sheets)
                If Err.Number <> 0 Then Exit Do
                System.Threading.Thread.Sleep(300)
            Loop


            Me.MousePointer = VBRUN.MousePointerConstants.vbArrow

        End If

        ' Errors are ignored here so that a failure while restoring the directory cannot re-enter
        ' ErrorHandler after the work is done.
        On Error Resume Next
        ChDrive(Strings.Left(strDir, 2))
        ChDir(strDir)

        Exit Sub

' The handler restores the directory and cursor first. When supTrataErro returns True, Stop breaks
' into the debugger.
ErrorHandler:
        ChDrive(Strings.Left(strDir, 2))
        ChDir(strDir)
        Me.MousePointer = VBRUN.MousePointerConstants.vbArrow
        If supTrataErro(Err, "") Then
            Stop
        End If

    End Sub

    ''' <summary>
    ''' Builds a query on the user's code, for example "SELECT inPlanilha FROM Usuario WHERE
    ''' cdUsuario = 7", and returns supConsultaSQL's success flag. The rows come back through the
    ''' ByRef parRetorno.
    ''' </summary>
    Friend Function xxxConsulta_Usuario_inPlanilha(ByVal parcdUsuario As Short, ByRef parRetorno As DAORecordset) As Boolean

        Dim strSQL As String

        strSQL = "SELECT inPlanilha"
        strSQL = strSQL & " FROM Usuario"
        strSQL = strSQL & " WHERE cdUsuario = " & CInt(parcdUsuario)

        xxxConsulta_Usuario_inPlanilha = supConsultaSQL(strSQL, 512, Nothing, parRetorno)

    End Function

End Class
