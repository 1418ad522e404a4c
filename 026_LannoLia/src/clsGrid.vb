' Exposes a set of grid operations to COM callers through the global class clsGrid, nested in
' Mirror_clsGrid, where every member passes its arguments to the same-named member of modSUGRID.
' Function members hand back the module's result unchanged. The class keeps no fields of its own,
' so any state and any required call order come from modSUGRID. Members marked Obsolete still
' forward normally; they only raise compiler warnings at call sites.
Imports System.Runtime.InteropServices
Imports VBLibrary

''' <summary>
''' The outer class holds nothing but the nested clsGrid, so callers must reach the COM class
''' through this enclosing name.
''' </summary>
Friend Class Mirror_clsGrid
    ''' <summary>
    ''' Each member forwards to modSUGRID, so any state it keeps is shared by every instance and by
    ''' callers that use the module directly.
    ''' </summary>
    <ProgId("dorsaBex.clsGrid"), VB6Annotation(GlobalClass:=True), VB6Object("dorsaBex.clsGrid")> _
    Public Class clsGrid

        ''' <summary>
        ''' Reads and writes the module-level value itself, not a per-instance copy.
        ''' </summary>
        Public Property glbErroValidate As Short
            Get
                ' Assigning to the property name inside Get sets the value it returns, so each
                ' read fetches the module value at that moment.
                glbErroValidate = modSUGRID.glbErroValidate
            End Get
            Set(ByVal vParNovo As Short)
                modSUGRID.glbErroValidate = vParNovo
            End Set
        End Property

        ' GRID

        Public Sub supTGCellChange(parTrueGrid As Object)
            modSUGRID.supTGCellChange(parTrueGrid)
        End Sub

        Public Sub supTGGotFocus(parTrueGrid As Object)
            modSUGRID.supTGGotFocus(parTrueGrid)
        End Sub

        <Obsolete>
        Public Sub supTGInicializaCabecalho(parTrueGrid As Object)
            modSUGRID.supTGInicializaCabecalho(parTrueGrid)
        End Sub

        Public Sub supTGItemSelect(parTrueGrid As Object)
            modSUGRID.supTGItemSelect(parTrueGrid)
        End Sub

        <Obsolete>
        Public Function supTGKeyDown(parTrueGrid As Object, KeyCode As Short, Shift As Short) As Object
            ' KeyCode and Shift are passed ByVal, so any change modSUGRID makes to them is not
            ' seen by the caller; only the returned Object carries a result back.
            supTGKeyDown = modSUGRID.supTGKeyDown(parTrueGrid, KeyCode, Shift)
        End Function

        <Obsolete>
        Public Sub supTGKeyPress(parTrueGrid As Object, KeyAscii As Short)
            ' KeyAscii is ByVal here, so if modSUGRID changes the key code, that change stops at
            ' this wrapper and does not reach the caller.
            modSUGRID.supTGKeyPress(parTrueGrid, KeyAscii)
        End Sub

        <Obsolete>
        Public Function supTGLostFocus(parTrueGrid As Object) As Short
            ' Passes back the Short from modSUGRID as is.
            supTGLostFocus = modSUGRID.supTGLostFocus(parTrueGrid)
        End Function

        Public Sub supTGPosicionaUltimaLinha(parTrueGrid As Object)
            modSUGRID.supTGPosicionaUltimaLinha(parTrueGrid)
        End Sub

        ''' <summary>
        ''' The column-navigation functions return a Short column index computed by modSUGRID.
        ''' </summary>
        Public Function supTGRetornaPreviaColunaEditavel(parTrueGrid As Object) As Short
            supTGRetornaPreviaColunaEditavel = modSUGRID.supTGRetornaPreviaColunaEditavel(parTrueGrid)
        End Function

        Public Function supTGRetornaPrimeiraColunaEditavel(parTrueGrid As Object) As Short
            supTGRetornaPrimeiraColunaEditavel = modSUGRID.supTGRetornaPrimeiraColunaEditavel(parTrueGrid)

        End Function

        Public Function supTGRetornaProximaColunaEditavel(parTrueGrid As Object) As Short
            supTGRetornaProximaColunaEditavel = modSUGRID.supTGRetornaProximaColunaEditavel(parTrueGrid)
        End Function

        Public Function supTGRetornaUltimaColunaEditavel(parTrueGrid As Object) As Short
            supTGRetornaUltimaColunaEditavel = modSUGRID.supTGRetornaUltimaColunaEditavel(parTrueGrid)
        End Function
        <Obsolete>
        Public Sub supTGRowChange(parTrueGrid As Object)
            modSUGRID.supTGRowChange(parTrueGrid)
        End Sub


    End Class
End Class
