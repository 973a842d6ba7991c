''' <summary>
''' What the Modbus and the Profibus slave windows share: their tables of inputs and outputs and
''' their slave files.
''' </summary>
Module SlaveForms

    Private Const COL_TYP As Integer = 1
    Private Const COL_WERT As Integer = 4

    ''' <summary>
    ''' Adds the columns of a table of inputs or outputs. The values of inputs are only shown.
    ''' </summary>
    Public Sub SetupTable(ByVal oGrid As DataGridView, ByVal bInputs As Boolean)
        Dim oTyp As New DataGridViewComboBoxColumn
        oTyp.Items.AddRange([Enum].GetNames(GetType(CInOutput.DataType)))
        oGrid.Columns.Add("TagName", LanguageSupport.GetNLSString("TAGNAME"))
        oTyp.HeaderText = LanguageSupport.GetNLSString("DATATYPE")
        oGrid.Columns.Add(oTyp)
        oGrid.Columns.Add("Offset", LanguageSupport.GetNLSString("OFFSET"))
        oGrid.Columns.Add("Bit", LanguageSupport.GetNLSString("BIT"))
        oGrid.Columns.Add("Wert", LanguageSupport.GetNLSString("VALUE"))
        oGrid.Columns(COL_WERT).ReadOnly = bInputs
    End Sub

    Public Sub FillTable(ByVal oGrid As DataGridView, ByVal oList As InOutputCollection)
        oGrid.Rows.Clear()
        If oList Is Nothing Then Return
        For Each oItem As CInOutput In oList
            oGrid.Rows.Add(oItem.TagName, oItem.Typ.ToString, oItem.Offset, oItem.Bit, oItem.Wert)
        Next
    End Sub

    Private Function RowToItem(ByVal oRow As DataGridViewRow) As CInOutput
        Dim oItem As New CInOutput
        oItem.TagName = CStr(oRow.Cells(0).Value)
        If oRow.Cells(COL_TYP).Value IsNot Nothing Then
            oItem.Typ = [Enum].Parse(GetType(CInOutput.DataType), oRow.Cells(COL_TYP).Value.ToString)
        End If
        oItem.Offset = CLngDef(oRow.Cells(2).Value, 0)
        oItem.Bit = CLngDef(oRow.Cells(3).Value, 0)
        oItem.Wert = CStr(oRow.Cells(COL_WERT).Value)
        Return oItem
    End Function

    Public Function TableToList(ByVal oGrid As DataGridView) As InOutputCollection
        Dim oList As New InOutputCollection
        For Each oRow As DataGridViewRow In oGrid.Rows
            If Not oRow.IsNewRow Then oList.Add(RowToItem(oRow))
        Next
        Return oList
    End Function

    ''' <summary>
    ''' Shows every input decoded from sData, the process data as hex, two characters a byte.
    ''' </summary>
    Public Sub ShowInputs(ByVal oGrid As DataGridView, ByVal sData As String)
        For Each oRow As DataGridViewRow In oGrid.Rows
            If Not oRow.IsNewRow Then oRow.Cells(COL_WERT).Value = InOutputFromArray(sData, RowToItem(oRow))
        Next
    End Sub

    ''' <summary>
    ''' Bytes from the start of the data to the end of the furthest output.
    ''' </summary>
    Public Function OutputLength(ByVal oGrid As DataGridView) As Integer
        Dim iLength As Integer = 0
        For Each oItem As CInOutput In TableToList(oGrid)
            iLength = Math.Max(iLength, oItem.Offset + DataTypeSize(oItem.Typ))
        Next
        Return iLength
    End Function

    ''' <summary>
    ''' Every output encoded into iBytes bytes of data as hex.
    ''' </summary>
    Public Function OutputData(ByVal oGrid As DataGridView, ByVal iBytes As Integer) As String
        Dim sData As String = New String("0"c, 2 * iBytes)
        For Each oItem As CInOutput In TableToList(oGrid)
            sData = InOutputToArray(sData, oItem)
        Next
        Return Left(sData, 2 * iBytes)
    End Function

    Public Function LoadSlaveFile(Of T)(ByVal sFileName As String) As T
        Dim xs As New Xml.Serialization.XmlSerializer(GetType(T))
        Using sr As New IO.StreamReader(sFileName)
            Return CType(xs.Deserialize(sr), T)
        End Using
    End Function

    ''' <summary>
    ''' Says FILESAVEERROR with the file name when the file can't be written.
    ''' </summary>
    Public Function SaveSlaveFile(Of T)(ByVal sFileName As String, ByVal oFile As T) As Boolean
        Try
            Dim xs As New Xml.Serialization.XmlSerializer(GetType(T))
            Using sw As New IO.StreamWriter(sFileName)
                xs.Serialize(sw, oFile)
            End Using
        Catch ex As Exception
            MsgBox(LanguageSupport.GetNLSString("FILESAVEERROR") & vbCrLf & sFileName, MsgBoxStyle.Critical)
            Return False
        End Try
        Return True
    End Function

End Module
