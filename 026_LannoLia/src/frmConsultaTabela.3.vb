' Sets up the search and display settings for the grid of a table lookup form, plus the string
' helpers it uses. The data type for searching and the alignment of each grid column are both read
' from the source the lookup is using: a recordset, an XML recordset or a container. Each is
' looked up by the column's field name, and check-box columns are handled separately. The two
' zzzPrepara steps return True on success and False after passing an exception to supTrataErro, so
' a caller can tell whether a step finished. Input controls can be disabled with their earlier
' enabled state kept, and a custom comparison sorts text alphabetically, with accents used only to
' break ties.
Option Compare Text
Imports PrilaLio
Imports VBLibrary

Partial Class frmConsultaTabela
  Inherits PrilaLio.SUForm

  ''' <summary>
  ''' Field name of the column being searched, used as the key into the recordset, XML recordset or
  ''' container to find its data type.
  ''' </summary>
  Private glfCampoPesquisa As String = ""
  ''' <summary>
  ''' Enabled state of the text box, check box and grid, saved by zzzProtegeCamposTela in slots 1 to
  ''' 3; slot 0 is not written here.
  ''' </summary>
  Private glfEnabledControles(3) As Boolean
  Private glfPesquisaAnterior As String = ""
  Private glfSQL As String = ""

  ''' <summary>
  ''' Decides glfTipoPesquisa, the data type the search column is treated as, then works out the
  ''' custom ordering for parSQL on that column's field.
  ''' </summary>
  Private Function zzzPrepara_09_Pesquisa(ByVal parSQL As String) As Boolean

    Try

      ' A check-box column is searched as text, whatever type its source field has.
      If trgLista.ColumnType(glfColunaPesquisa) = SUGridColumnType.sugrdcTypeCheckBox Then
        glfTipoPesquisa = DAOEnums.DataTypeEnum.dbText
      ElseIf glfTipoConsulta = enuTipoConsulta.eNormal Then
        glfTipoPesquisa = snfRegistros(glfCampoPesquisa).Type
      ElseIf glfTipoConsulta = enuTipoConsulta.eXML Then
        glfTipoPesquisa = glfRecordsetXml(glfCampoPesquisa).Tipo()
      ElseIf glfTipoConsulta = enuTipoConsulta.eContainer Then
        ' The container lookup strips brackets, so "[Campo]" is found as "Campo". Container types
        ' not listed below are searched as text.
        Select Case glfContainer.Fields(zzzRemoveColchetes(glfCampoPesquisa)).DataType
          Case enuContainerDataType.enuDate
            glfTipoPesquisa = DAOEnums.DataTypeEnum.dbDate
          Case enuContainerDataType.enuTime
            glfTipoPesquisa = DAOEnums.DataTypeEnum.dbTime
          Case enuContainerDataType.enuCurrency
            glfTipoPesquisa = DAOEnums.DataTypeEnum.dbCurrency
          Case enuContainerDataType.enuLong
            glfTipoPesquisa = DAOEnums.DataTypeEnum.dbLong
          Case Else
            glfTipoPesquisa = DAOEnums.DataTypeEnum.dbText
        End Select
      End If

      ' Reached only when the type lookup above did not throw, so a failed lookup leaves
      ' glfOrdenacaoCustomizada unchanged.
      glfOrdenacaoCustomizada = Me.zzzOrdenacaoCustomizada(parSQL, Me.trgLista.ColumnField(Me.glfColunaPesquisa), False)

      zzzPrepara_09_Pesquisa = True

    Catch ex As Exception

      ' supTrataErro reports the error; when it returns True, Stop breaks into the debugger before
      ' the function returns False.
      If supTrataErro(Err, "") Then
        Stop
      End If

      zzzPrepara_09_Pesquisa = False

    End Try

  End Function

  ''' <summary>
  ''' Gives every grid column the same alignment for header and cells, chosen from the column's data
  ''' type: text types go left, date types go right and everything else is centred.
  ''' </summary>
  Private Function zzzPrepara_10_Alinhamento() As Boolean

    Dim lpAlinhamento As SUGridAlignment
    Dim lpColuna As Int32

    Try

      With Me.trgLista

        ' Grid columns are numbered from 1 to .Columns here.
        For lpColuna = 1 To .Columns

          ' Check-box columns are always left-aligned, whatever the source type.
          If .ColumnType(lpColuna) = SUGridColumnType.sugrdcTypeCheckBox Then
            lpAlinhamento = SUGridAlignment.sugrdaLeft
          Else

            If glfTipoConsulta = enuTipoConsulta.eNormal Then
              ' Only the recordset lookup strips brackets from the field name; the XML and
              ' container lookups below use the field name as stored in the grid.
              Select Case snfRegistros(Me.zzzRemoveColchetes(.ColumnField(lpColuna))).Type
                Case DAOEnums.DataTypeEnum.dbText, DAOEnums.DataTypeEnum.dbMemo, DAOEnums.DataTypeEnum.dbChar
                  lpAlinhamento = SUGridAlignment.sugrdaLeft
                Case DAOEnums.DataTypeEnum.dbDate, DAOEnums.DataTypeEnum.dbTimeStamp
                  lpAlinhamento = SUGridAlignment.sugrdaRight
                Case Else
                  lpAlinhamento = SUGridAlignment.sugrdaCenter
              End Select
            ElseIf glfTipoConsulta = enuTipoConsulta.eXML Then
              Select Case glfRecordsetXml(.ColumnField(lpColuna)).Tipo
                Case DAOEnums.DataTypeEnum.dbText, DAOEnums.DataTypeEnum.dbMemo, DAOEnums.DataTypeEnum.dbChar
                  lpAlinhamento = SUGridAlignment.sugrdaLeft
                ' For XML sources dbTime also goes right, while the recordset branch above centres
                ' it.
                Case DAOEnums.DataTypeEnum.dbDate, DAOEnums.DataTypeEnum.dbTime, DAOEnums.DataTypeEnum.dbTimeStamp
                  lpAlinhamento = SUGridAlignment.sugrdaRight
                Case Else
                  lpAlinhamento = SUGridAlignment.sugrdaCenter
              End Select
            ElseIf glfTipoConsulta = enuTipoConsulta.eContainer Then
              Select Case glfContainer.Fields(.ColumnField(lpColuna)).DataType
                Case enuContainerDataType.enuString
                  lpAlinhamento = SUGridAlignment.sugrdaLeft
                Case enuContainerDataType.enuDate, enuContainerDataType.enuTime
                  lpAlinhamento = SUGridAlignment.sugrdaRight
                Case Else
                  lpAlinhamento = SUGridAlignment.sugrdaCenter
              End Select
            Else
              ' An unrecognised source falls back to left alignment for every column.
              lpAlinhamento = SUGridAlignment.sugrdaLeft
            End If
          End If

          .ColumnHeaderAlign(lpColuna) = lpAlinhamento
          .ColumnAlign(lpColuna) = lpAlinhamento

          ' Turns on per-cell attributes for the column after its alignment has been set.
          Me.trgLista.ColumnCellAttrs(lpColuna) = True

        Next lpColuna
      End With

      zzzPrepara_10_Alinhamento = True

    Catch ex As Exception

      If supTrataErro(Err, "") Then
        Stop
      End If

      zzzPrepara_10_Alinhamento = False

    End Try

  End Function

  ''' <summary>
  ''' Saves the current enabled state of the three input controls into glfEnabledControles before
  ''' disabling them, so the earlier states remain available to be put back.
  ''' </summary>
  Private Sub zzzProtegeCamposTela()

    Me.glfEnabledControles(1) = Me.mskTexto.Enabled
    Me.glfEnabledControles(2) = Me.chkPesquisa.Enabled
    Me.glfEnabledControles(3) = Me.trgLista.Enabled

    Me.mskTexto.Enabled = False
    Me.chkPesquisa.Enabled = False
    Me.trgLista.Enabled = False

  End Sub

  ''' <summary>
  ''' Removes every "[" and "]" anywhere in the string, so "[Nome]" becomes "Nome" and "a[b]c"
  ''' becomes "abc".
  ''' </summary>
  Private Function zzzRemoveColchetes(ByVal parString As String) As String

    parString = Replace(parString, "[", "")
    parString = Replace(parString, "]", "")
    zzzRemoveColchetes = parString

  End Function

  ''' <summary>
  ''' Drops everything up to and including the first dot: "tab.campo" gives "campo", "a.b.c" gives
  ''' "b.c", and a string with no dot is returned unchanged.
  ''' </summary>
  Private Function zzzRemoveNomeTabela(ByVal parString As String) As String

    Dim lpPonto As Int32

    lpPonto = InStr(parString, ".")
    If lpPonto > 0 Then
      parString = Mid(parString, lpPonto + 1)
    End If
    zzzRemoveNomeTabela = parString

  End Function

  ''' <summary>
  ''' Compares two strings and returns -1, 0 or 1. Each string becomes a string of two-digit codes:
  ''' first one code per character of its accent-free form, then one code per character of the
  ''' original. Because all accent-free codes come first, accents matter only when the plain letters
  ''' tie.
  ''' </summary>
  Private Function zzzStrComp(ByVal parString1 As String, ByVal parString2 As String) As Int16

    Dim lpContador1 As Int32
    Dim lpContador2 As Int32
    Dim lpLig1 As String = ""
    Dim lpLig2 As String = ""
    Dim lpString1 As String = ""
    Dim lpString2 As String = ""
    Dim lpTexto As String = ""

    Try

      'ao fazer o ordenamento com STRCOMP pelo ASCII, não se considera a sequência do alfabeto,
      'por isso cada caractere é transformado num código de dois dígitos, gerando uma string
      'de números que é comparada depois.

      'aqui corta o tamanho da string, pois pode haver um tamanho maior (nome completo em
      'relação ao apelido) e essa parte não seria considerada na ordenação.
      If VB6Methods.Len6(parString1) > VB6Methods.Len6(parString2) Then
        ' One extra character of the longer string is kept so that it still sorts after its
        ' prefix. For "ABCDEF" against "ABC", the first becomes "ABCD"; the shorter string later
        ' gets a "00" pad, which is never above the code for "D".
        parString1 = Strings.Left(parString1, VB6Methods.Len6(parString2) + 1)
      ElseIf VB6Methods.Len6(parString2) > VB6Methods.Len6(parString1) Then
        parString2 = Strings.Left(parString2, VB6Methods.Len6(parString1) + 1)
      End If

      ' Pass 1 builds lpString1 from parString1, and pass 2 builds lpString2 from parString2.
      For lpContador2 = 1 To 2

        ' The first code section is built from the string after supRetiraAcentuacao.
        lpLig1 = supRetiraAcentuacao(If(lpContador2 = 1, parString1, parString2))

        For lpContador1 = 1 To VB6Methods.Len6(lpLig1)
          ' Characters not listed map to "00", and a few different characters share one code, so
          ' those compare equal in this section.
          Select Case Asc(Mid(lpLig1, lpContador1, 1))
            Case 32
              lpTexto = lpTexto & "01"
            Case 39
              lpTexto = lpTexto & "02"
            Case 45
              lpTexto = lpTexto & "03"
            Case 33
              lpTexto = lpTexto & "04"
            Case 34
              lpTexto = lpTexto & "05"
            Case 35
              lpTexto = lpTexto & "06"
            Case 36
              lpTexto = lpTexto & "07"
            Case 37
              lpTexto = lpTexto & "08"
            Case 38
              lpTexto = lpTexto & "09"
            Case 40
              lpTexto = lpTexto & "10"
            Case 41
              lpTexto = lpTexto & "11"
            Case 42
              lpTexto = lpTexto & "12"
            Case 44
              lpTexto = lpTexto & "13"
            Case 46
              lpTexto = lpTexto & "14"
            Case 47
              lpTexto = lpTexto & "15"
            Case 58
              lpTexto = lpTexto & "16"
            Case 59
              lpTexto = lpTexto & "17"
            Case 63
              lpTexto = lpTexto & "18"
            Case 64
              lpTexto = lpTexto & "19"
            Case 91
              lpTexto = lpTexto & "20"
            Case 92
              lpTexto = lpTexto & "21"
            Case 93
              lpTexto = lpTexto & "22"
            Case 94
              lpTexto = lpTexto & "23"
            Case 95
              lpTexto = lpTexto & "24"
            Case 96
              lpTexto = lpTexto & "25"
            Case 123
              lpTexto = lpTexto & "26"
            Case 125
              lpTexto = lpTexto & "27"
            Case 126
              lpTexto = lpTexto & "28"
            Case 168
              lpTexto = lpTexto & "29"
            Case 180
              lpTexto = lpTexto & "30"
            Case 43
              lpTexto = lpTexto & "31"
            Case 60
              lpTexto = lpTexto & "32"
            Case 61
              lpTexto = lpTexto & "33"
            Case 62
              lpTexto = lpTexto & "34"
            Case 162
              lpTexto = lpTexto & "35"
            Case 163
              lpTexto = lpTexto & "36"
            Case 167
              lpTexto = lpTexto & "37"
            Case 172
              lpTexto = lpTexto & "38"
            Case 176
              lpTexto = lpTexto & "39"
            Case 48
              lpTexto = lpTexto & "40"
            Case 49
              lpTexto = lpTexto & "41"
            Case 185
              lpTexto = lpTexto & "42"
            Case 178
              lpTexto = lpTexto & "43"
            Case 50
              lpTexto = lpTexto & "44"
            Case 51
              lpTexto = lpTexto & "45"
            Case 179
              lpTexto = lpTexto & "46"
            Case 52
              lpTexto = lpTexto & "47"
            Case 53
              lpTexto = lpTexto & "48"
            Case 54
              lpTexto = lpTexto & "49"
            Case 55
              lpTexto = lpTexto & "50"
            Case 56
              lpTexto = lpTexto & "51"
            Case 57
              lpTexto = lpTexto & "52"
            Case 65
              lpTexto = lpTexto & "53"
            Case 170
              lpTexto = lpTexto & "54"
            Case 97
              lpTexto = lpTexto & "54"
            Case 66
              lpTexto = lpTexto & "55"
            Case 67
              lpTexto = lpTexto & "56"
            Case 68
              lpTexto = lpTexto & "57"
            Case 69
              lpTexto = lpTexto & "58"
            Case 70
              lpTexto = lpTexto & "59"
            Case 71
              lpTexto = lpTexto & "60"
            Case 72
              lpTexto = lpTexto & "61"
            Case 73
              lpTexto = lpTexto & "62"
            Case 74
              lpTexto = lpTexto & "63"
            Case 75
              lpTexto = lpTexto & "64"
            Case 76
              lpTexto = lpTexto & "65"
            Case 77
              lpTexto = lpTexto & "66"
            Case 78
              lpTexto = lpTexto & "67"
            Case 79
              lpTexto = lpTexto & "68"
            Case 186
              lpTexto = lpTexto & "69"
            Case 111
              lpTexto = lpTexto & "69"
            Case 80
              lpTexto = lpTexto & "70"
            Case 81
              lpTexto = lpTexto & "71"
            Case 82
              lpTexto = lpTexto & "72"
            Case 83
              lpTexto = lpTexto & "73"
            Case 84
              lpTexto = lpTexto & "74"
            Case 85
              lpTexto = lpTexto & "75"
            Case 86
              lpTexto = lpTexto & "76"
            Case 87
              lpTexto = lpTexto & "77"
            Case 88
              lpTexto = lpTexto & "78"
            Case 89
              lpTexto = lpTexto & "79"
            Case 90
              lpTexto = lpTexto & "80"
            Case Else
              lpTexto = lpTexto & "00"
          End Select
        Next lpContador1

        ' The shorter string gets one "00" so that both code sections line up. With lengths 4 and
        ' 3 after truncation, the codes are 8 digits and 6+2 digits.
        If VB6Methods.Len6(parString1) < VB6Methods.Len6(parString2) And lpContador2 = 1 Or
          VB6Methods.Len6(parString1) > VB6Methods.Len6(parString2) And lpContador2 = 2 Then
          lpTexto = lpTexto & "00"
        End If

        ' The second section walks the original string with its accents. Only the listed
        ' characters get a non-zero code, so it mainly separates strings that were equal without
        ' accents.
        For lpContador1 = 1 To VB6Methods.Len6(If(lpContador2 = 1, parString1, parString2))
          Select Case Asc(Mid(If(lpContador2 = 1, parString1, parString2), lpContador1, 1))
            Case 192
              lpLig2 = lpLig2 & "01"
            Case 193
              lpLig2 = lpLig2 & "02"
            Case 194
              lpLig2 = lpLig2 & "03"
            Case 195
              lpLig2 = lpLig2 & "04"
            Case 196
              lpLig2 = lpLig2 & "05"
            Case 199
              lpLig2 = lpLig2 & "06"
            Case 200
              lpLig2 = lpLig2 & "07"
            Case 201
              lpLig2 = lpLig2 & "08"
            Case 202
              lpLig2 = lpLig2 & "09"
            Case 203
              lpLig2 = lpLig2 & "10"
            Case 204
              lpLig2 = lpLig2 & "11"
            Case 205
              lpLig2 = lpLig2 & "12"
            Case 206
              lpLig2 = lpLig2 & "13"
            Case 207
              lpLig2 = lpLig2 & "14"
            Case 209
              lpLig2 = lpLig2 & "15"
            Case 210
              lpLig2 = lpLig2 & "16"
            Case 211
              lpLig2 = lpLig2 & "17"
            Case 213
              lpLig2 = lpLig2 & "18"
            Case 214
              lpLig2 = lpLig2 & "19"
            Case 217
              lpLig2 = lpLig2 & "20"
            Case 218
              lpLig2 = lpLig2 & "21"
            Case 219
              lpLig2 = lpLig2 & "22"
            Case 220
              lpLig2 = lpLig2 & "23"
            Case 221
              lpLig2 = lpLig2 & "24"
            Case 159
              lpLig2 = lpLig2 & "25"
            Case 197
              lpLig2 = lpLig2 & "00"
            Case 198
              lpLig2 = lpLig2 & "00"
            Case 208
              lpLig2 = lpLig2 & "00"
            Case 212
              lpLig2 = lpLig2 & "00"
            Case 215
              lpLig2 = lpLig2 & "00"
            Case 216
              lpLig2 = lpLig2 & "00"
            Case Else
              lpLig2 = lpLig2 & "00"
          End Select
        Next lpContador1

        ' Same padding as the first section, so the second sections also start at the same
        ' position in both strings.
        If VB6Methods.Len6(parString1) < VB6Methods.Len6(parString2) And lpContador2 = 1 Or
          VB6Methods.Len6(parString1) > VB6Methods.Len6(parString2) And lpContador2 = 2 Then
          lpLig2 = lpLig2 & "00"
        End If

        ' Primary codes come before the accent codes, so the accent codes only decide the result
        ' when every primary code is equal.
        If lpContador2 = 1 Then
          lpString1 = lpTexto & lpLig2
        Else
          lpString2 = lpTexto & lpLig2
        End If

        ' Cleared so that pass 2 starts from empty buffers instead of appending to pass 1's codes.
        lpTexto = ""
        lpLig2 = ""

      Next lpContador2

      ' Binary comparison of two equal-length digit strings matches comparing their codes pair by
      ' pair, left to right.
      zzzStrComp = StrComp(lpString1, lpString2, CompareMethod.Binary)

    Catch ex As Exception

      If supTrataErro(Err, "") Then
        Stop
      End If

      ' On error the strings are reported as equal, so a sort keeps them next to each other
      ' instead of failing.
      zzzStrComp = 0

    End Try

  End Function

  ''' <summary>
  ''' The constructor only calls InitializeComponents, which runs the designer's InitializeComponent
  ''' with ObjectIsInitializing set and then groups the menu labels into the panMenuLinha and
  ''' panMenu control arrays in the order listed.
  ''' </summary>
  <System.Diagnostics.DebuggerNonUserCode()>
  Public Sub New()
    InitializeComponents()
  End Sub

  <System.Diagnostics.DebuggerNonUserCode()>
  Protected Overrides Sub InitializeComponents()
    MyBase.ObjectIsInitializing = True
    InitializeComponent()
    panMenuLinha = New VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {panMenuLinha_099, panMenuLinha_003, panMenuLinha_002, panMenuLinha_001, panMenuLinha_000})
    panMenu = New VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {panMenu_016, panMenu_040, panMenu_039, panMenu_038, panMenu_037, panMenu_036, panMenu_035, panMenu_034, panMenu_033, panMenu_032, panMenu_031, panMenu_030, panMenu_029, panMenu_028, panMenu_027, panMenu_026, panMenu_025, panMenu_024, panMenu_023, panMenu_022, panMenu_021, panMenu_020, panMenu_019, panMenu_018, panMenu_017, panMenu_015, panMenu_014, panMenu_013, panMenu_012, panMenu_011, panMenu_010, panMenu_009, panMenu_008, panMenu_007, panMenu_099, panMenu_006, panMenu_005, panMenu_004, panMenu_003, panMenu_002, panMenu_001, panMenu_000})
    MyBase.ObjectIsInitializing = False
  End Sub

  ''' <summary>
  ''' Disposes the designer's component container when called with disposing True, then always
  ''' passes on to the base form.
  ''' </summary>
  <System.Diagnostics.DebuggerNonUserCode()>
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      ' Placed in Finally so the base form is disposed even if disposing the components throws.
      MyBase.Dispose(disposing)
    End Try
  End Sub

End Class
