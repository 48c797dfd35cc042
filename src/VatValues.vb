''' <summary>
''' Immutable set of four VAT pairs (code as Key, percentage as Value) for parts, labour, consumable
''' materials and various items. GetDefaultValues takes the four codes from the PARAMETRI section of
''' NFILE_ParametriIni and looks up their percentages in the CodiciIVA table of NFILE_Tabelle.
''' GetConcreteVatValue goes the other way, from a percentage to a code, inserting a new CodiciIVA
''' row when none matches. Both rely on the paths that PercorsiFile sets.
''' </summary>
Public Class VatValues

#Region "Constructors"

    ''' <summary>
    ''' Stored as given, and only getters are exposed, so the values cannot change after
    ''' construction.
    ''' </summary>
    Public Sub New(ByVal partsVat As KeyValuePair(Of Integer, Double), ByVal labourVat As KeyValuePair(Of Integer, Double), ByVal materialVat As KeyValuePair(Of Integer, Double), ByVal variousVat As KeyValuePair(Of Integer, Double))
        _PartsVat = partsVat
        _LabourVat = labourVat
        _MaterialVat = materialVat
        _VariousVat = variousVat
    End Sub

#End Region

#Region "Properties"

    Public ReadOnly Property PartsVat() As KeyValuePair(Of Integer, Double)
        Get
            Return _PartsVat
        End Get
    End Property
    Private _PartsVat As KeyValuePair(Of Integer, Double)

    Public ReadOnly Property LabourVat() As KeyValuePair(Of Integer, Double)
        Get
            Return _LabourVat
        End Get
    End Property
    Private _LabourVat As KeyValuePair(Of Integer, Double)

    Public ReadOnly Property MaterialVat() As KeyValuePair(Of Integer, Double)
        Get
            Return _MaterialVat
        End Get
    End Property
    Private _MaterialVat As KeyValuePair(Of Integer, Double)

    Public ReadOnly Property VariousVat() As KeyValuePair(Of Integer, Double)
        Get
            Return _VariousVat
        End Get
    End Property
    Private _VariousVat As KeyValuePair(Of Integer, Double)

#End Region

    Public Shared Function GetDefaultValues() As VatValues

        Dim _PartsVatCode As Integer = MyValInt(IniRead(NFILE_ParametriIni, "PARAMETRI", "CodiceIVARicambi", "", False))
        Dim _LabourVatCode As Integer = MyValInt(IniRead(NFILE_ParametriIni, "PARAMETRI", "CodiceIVAManodopera", "", False))
        Dim _MaterialVatCode As Integer = MyValInt(IniRead(NFILE_ParametriIni, "PARAMETRI", "CodiceIVAMaterialiConsumo", "", False))
        Dim _VariousVatCode As Integer = MyValInt(IniRead(NFILE_ParametriIni, "PARAMETRI", "CodiceIVAVarie", "", False))

        ' The whole table is loaded and matched in memory against the four codes.
        Dim dt As DataTable = ApriDataTable("SELECT * FROM CodiciIVA", NFILE_Tabelle)

        Dim _PartsVatValue As Double
        Dim _LabourVatValue As Double
        Dim _MaterialVatValue As Double
        Dim _VariousVatValue As Double

        Dim drVat As DataRow
        For Each drVat In dt.Rows
            ' Matching is on F_IVA_CODICE, not F_IVA_CODIVA. One row can fill several slots, e.g.
            ' parts and labour both configured as 22 match the same row.
            If MyValDouble(GetFieldNull(drVat.Item("F_IVA_CODICE"), 0)) = _PartsVatCode Then
                _PartsVatValue = MyValDouble(GetFieldNull(drVat.Item("F_IVA_PERCEN"), 0))
            End If
            If MyValDouble(GetFieldNull(drVat.Item("F_IVA_CODICE"), 0)) = _LabourVatCode Then
                _LabourVatValue = MyValDouble(GetFieldNull(drVat.Item("F_IVA_PERCEN"), 0))
            End If
            If MyValDouble(GetFieldNull(drVat.Item("F_IVA_CODICE"), 0)) = _MaterialVatCode Then
                _MaterialVatValue = MyValDouble(GetFieldNull(drVat.Item("F_IVA_PERCEN"), 0))
            End If
            If MyValDouble(GetFieldNull(drVat.Item("F_IVA_CODICE"), 0)) = _VariousVatCode Then
                _VariousVatValue = MyValDouble(GetFieldNull(drVat.Item("F_IVA_PERCEN"), 0))
            End If
            ' The scan ends early only when all four percentages are above zero. A 0% code, or a
            ' code with no row, keeps the scan running to the end, and later matching rows
            ' overwrite earlier ones.
            If _PartsVatValue > 0 AndAlso _LabourVatValue > 0 AndAlso _MaterialVatValue > 0 AndAlso _VariousVatValue > 0 Then
                Exit For
            End If
        Next drVat

        ' A code with no matching row still comes back paired with percentage 0.
        Return New VatValues(New KeyValuePair(Of Integer, Double)(_PartsVatCode, _PartsVatValue), _
                             New KeyValuePair(Of Integer, Double)(_LabourVatCode, _LabourVatValue), _
                             New KeyValuePair(Of Integer, Double)(_MaterialVatCode, _MaterialVatValue), _
                             New KeyValuePair(Of Integer, Double)(_VariousVatCode, _VariousVatValue))

    End Function

    Public Shared Function GetConcreteVatValue(ByVal vatValue As Double) As KeyValuePair(Of Integer, Double)

        Dim vatKeyValuePair As KeyValuePair(Of Integer, Double)

        ' For zero or negative input nothing is looked up, and the default pair (0, 0) is
        ' returned.
        If vatValue > 0 Then

            ' If several rows share the percentage, the code is taken from the first row returned.
            Dim dt As DataTable = ApriDataTable("SELECT * FROM CodiciIVA WHERE F_IVA_PERCEN = " & cp_ToStr("V", vatValue, 0), NFILE_Tabelle)

            If dt Is Nothing OrElse dt.Rows.Count = 0 Then

                ' Nessun record presente in tabella: inserisco il valore
                dt = ApriDataTable("SELECT MAX(F_IVA_CODIVA) AS MAX_CODIVA FROM CodiciIVA", NFILE_Tabelle)

                If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                    ' Il codice da inserire è il codice massimo presente in tabella + 1
                    Dim _Codice As Integer = MyValInt(GetFieldNull(dt.Rows(0).Item("MAX_CODIVA"), 0)) + 1
                    Dim _Descri As String = String.Format("IVA {0} %", vatValue)
                    ' The new row stores the percentage both as its F_IVA_CODICE and as
                    ' F_IVA_PERCEN.
                    Dim _sqlStatement As String = "INSERT INTO CodiciIVA (F_IVA_CODIVA, F_IVA_CODICE, F_IVA_PERCEN, F_IVA_DESCRI) VALUES ( "
                    _sqlStatement &= _Codice
                    _sqlStatement &= " , " & cp_ToStr("V", vatValue, 0)
                    _sqlStatement &= " , " & cp_ToStr("V", vatValue, 0)
                    _sqlStatement &= " , " & cp_ToStr("T", _Descri, 0)
                    _sqlStatement &= " ) "

                    ' A return of 0 from EseguiSQL is treated as failure, and the pair stays (0,
                    ' 0).
                    If EseguiSQL(_sqlStatement, NFILE_Tabelle) = 0 Then
                        Logga("Nuovo record tabella CodiciIVA non inserito: " & _Descri, LogType.Warn)
                    Else
                        ' CInt rounds with ties to even, so 22 gives key 22 and 4.5 gives key 4.
                        vatKeyValuePair = New KeyValuePair(Of Integer, Double)(CInt(vatValue), vatValue)

                    End If
                End If

            Else
                ' Valore presente: prendo dalla tabella il codice corrispondente alla percentuale indicata
                vatKeyValuePair = New KeyValuePair(Of Integer, Double)(MyValInt(GetFieldNull(dt.Rows(0).Item("F_IVA_CODICE"), 0)), vatValue)

            End If

        End If

        ' Any path that did not assign the pair returns (0, 0).
        Return vatKeyValuePair

    End Function

End Class
