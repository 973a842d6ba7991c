Imports System.Xml.Serialization
Imports System.IO

' Für Programmierer mit XML Serialization.
' .NET enthält eine automatische Serialisierung mit Hilfe von XML Lists.
' In dieser Datei sind die Klassen "Liste von Elementen", sowie
' ein Element selber und die Ausgabe/Einlesen in XML Format gekapselt.
'
' Für den Einsatz kann man nicht Listen aus Listen erzeugen,
' Dies ist dann zu beachten. Ebenfalls ist die Instanzierung von Objekten
' Mit New vor dem Einlesen der Daten zu vermeiden.

' Ein Element
<Serializable()> _
Public Class CInOutput
    ''' <summary>
    ''' XmlSerializer writes enum members by name. Renaming a member makes existing files fail
    ''' to load.
    ''' </summary>
    Public Enum DataType
        dtBit
        dtByte
        dtWord
        dtInteger
        dtReal
        dtHex1Byte
        dtHex2Byte
        dtHex4Byte
    End Enum

    '##############################
    ' Member Variables,
    ' If using a derived Class, you need to list them here
    '##############################

    Private m_sTag As String
    ''' <summary>
    ''' XmlSerializer only sees public read/write properties. These private fields are saved and
    ''' loaded through the properties below, under the property names.
    ''' </summary>
    Private m_sTyp As DataType
    Private m_iOffset As Integer
    Private m_iBit As Integer
    Private m_sValue As String

    '##############################
    ' Member Variables, Default Public
    '##############################

    Public Property TagName() As String
        Get
            Return m_sTag
        End Get
        Set(ByVal Value As String)
            m_sTag = Value
        End Set
    End Property

    '##############################
    Public Property Typ() As DataType
        Get
            Return m_sTyp
        End Get
        Set(ByVal Value As DataType)
            m_sTyp = Value
        End Set
    End Property

    '##############################
    Public Property Offset() As Integer
        Get
            Return m_iOffset
        End Get
        Set(ByVal Value As Integer)
            m_iOffset = Value
        End Set
    End Property

    '##############################
    Public Property Bit() As Integer
        Get
            Return m_iBit
        End Get
        Set(ByVal Value As Integer)
            m_iBit = Value
        End Set
    End Property
    '##############################
    Public Property Wert() As String
        Get
            Return m_sValue
        End Get
        Set(ByVal Value As String)
            m_sValue = Value
        End Set
    End Property
    '##############################
End Class

' Liste von Elemente, das eigentliche XML List!
<Serializable()> _
Public Class InOutputCollection
    ' Liste von Elementen, die Liste ihrer Elemente
    Inherits CollectionBase
    ' Hinzufügen eines Items in der Liste ihrer Elemente,
    ' wird vom Element selber aus einem Objekt instanziiert
    Public Overridable Function Add(ByVal value As CInOutput) As Integer
        ' XmlSerializer rebuilds a CollectionBase subclass through this typed Add and the
        ' Integer indexer. Their parameter type decides the XML element type.
        Return List.Add(value)
    End Function

    ' Zugriff auf eine Listenelemente
    Default Public Overridable Property Item(ByVal index As Integer) As CInOutput
        Get
            ' Throws InvalidCastException if an object of another type was put into the list
            ' through the IList interface.
            Return CType(List.Item(index), CInOutput)
        End Get
        Set(ByVal Value As CInOutput)
            List.Item(index) = Value
        End Set
    End Property

    ' Ab hier ist alle für der Serialisierung zugeschnitten
    ' Item austauschen gegen ihres
    ' Ausserdem gibt es durch XMLInclude die Möglichkeit, auch abgeleitete Klassen zu speichern!
    ' Dadurch kann auch Polymorphie verwendet werden!
    Public Shared Sub SerializeObject(ByVal filename As String, ByVal col As InOutputCollection, ByVal ExtraTypes() As System.Type)
        ' ExtraTypes must list every derived element type stored in the collection. Without
        ' it, Serialize throws InvalidOperationException, which is replaced here by a plain
        ' Exception carrying a hint.
        Try
            Dim xs As New XmlSerializer(GetType(InOutputCollection), ExtraTypes) ' Change it with your own
            ' This StreamWriter constructor creates the file or overwrites an existing one,
            ' writing UTF-8.
            Using writer As New StreamWriter(filename)
                xs.Serialize(writer, col)
            End Using
        Catch ex As InvalidOperationException
            Throw New Exception("Check class cItem, all derived classes must be listed with the [ XmlInclude(GetType(derrivedClass)) ] attribute!")
        End Try
    End Sub

    ''' <summary>
    ''' Use this overload only when every element is exactly CInOutput.
    ''' </summary>
    Public Shared Sub SerializeObject(ByVal filename As String, ByVal col As InOutputCollection)
        Try
            Dim xs As New XmlSerializer(GetType(InOutputCollection)) ' Change it with your own
            Using writer As New StreamWriter(filename)
                xs.Serialize(writer, col)
            End Using
        Catch ex As InvalidOperationException
            Throw New Exception("Check class cItem, all derived classes must be listed with the [ XmlInclude(GetType(derrivedClass)) ] attribute!")
        End Try
    End Sub

    ' Ab hier ist alle für der Serialisierung zugeschnitten
    Public Shared Function DeserializeObject(ByVal filename As String, ByVal ExtraTypes() As System.Type) As InOutputCollection ' Item austauschen gegen ihres
        Try
            ' The file is opened for reading only. A missing file throws, and the exception is
            ' passed on to the caller.
            Using fs As New FileStream(filename, FileMode.Open, FileAccess.Read)
                Dim xs As New XmlSerializer(GetType(InOutputCollection), ExtraTypes) ' Change it with your own
                Dim o As InOutputCollection = CType(xs.Deserialize(fs), InOutputCollection)
                Return o
            End Using
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

    ''' <summary>
    ''' Reads files written by the overload without extra types. Files containing derived
    ''' elements need the ExtraTypes overload.
    ''' </summary>
    Public Shared Function DeserializeObject(ByVal filename As String) As InOutputCollection ' Item austauschen gegen ihres
        Try
            Using fs As New FileStream(filename, FileMode.Open, FileAccess.Read)
                Dim xs As New XmlSerializer(GetType(InOutputCollection)) ' Change it with your own
                Dim o As InOutputCollection = CType(xs.Deserialize(fs), InOutputCollection)
                Return o
            End Using
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

End Class

''' <summary>
''' Public fields become XML elements under their own names. Renaming one breaks loading of
''' existing files.
''' </summary>
<Serializable()> _
  Public Class PTMFile
    Public m_iSlaveAdr As Int32
    Public m_sParameter As String
    Public m_sConfig As String
    Public m_sUsrPrm As String
    ''' <summary>
    ''' Input and output lists are written as nested InOutputCollection elements through their
    ''' Add and indexer.
    ''' </summary>
    Public oInputs As InOutputCollection
    Public oOutputs As InOutputCollection
End Class

''' <summary>
''' Serialized the same way as PTMFile, with field names used as element names.
''' </summary>
<Serializable()> _
Public Class MTMFile
    Public m_iSlaveAdr As Int32
    Public m_iFuncCodeRead As Int32
    Public m_iFuncCodeWrite As Int32
    Public m_iReadRegisterStart As Int32
    Public m_iWriteRegisterStart As Int32
    Public m_iReadRegisterCount As Int32
    Public m_iWriteRegisterCount As Int32
    Public oInputs As InOutputCollection
    Public oOutputs As InOutputCollection
End Class


#Region "Workspace XML Serializierung"
''' <summary>
''' One saved window: its state, position, size and the file shown in it.
''' </summary>
<Serializable()> _
   Public Class WorkspaceEntry
    Public m_WindowState As Int64
    Public m_Left As Int64
    Public m_Top As Int64
    Public m_Width As Int64
    Public m_Height As Int64
    Public m_Filename As String
End Class

<Serializable()> _
Public Class WorkspaceCollection
    ' Liste von Elementen, die Liste ihrer Elemente
    Inherits CollectionBase
    ' Hinzufügen eines Items in der Liste ihrer Elemente,
    ' wird vom Element selber aus einem Objekt instanziiert
    Public Overridable Function Add(ByVal value As WorkspaceEntry) As Integer

        Return List.Add(value)

    End Function

    ' Zugriff auf eine Listenelemente
    Default Public Overridable Property Item(ByVal index As Integer) As WorkspaceEntry
        Get

            Return CType(List.Item(index), WorkspaceEntry)
        End Get
        Set(ByVal Value As WorkspaceEntry)
            List.Item(index) = Value
        End Set
    End Property

    ' Ab hier ist alle für der Serialisierung zugeschnitten
    ' Item austauschen gegen ihres
    ' Ausserdem gibt es durch XMLInclude die Möglichkeit, auch abgeleitete Klassen zu speichern!
    ' Dadurch kann auch Polymorphie verwendet werden!
    Public Shared Sub SerializeObject(ByVal filename As String, ByVal col As WorkspaceCollection, ByVal ExtraTypes() As System.Type)
        Try
            Dim xs As New XmlSerializer(GetType(WorkspaceCollection), ExtraTypes) ' Change it with your own
            Using writer As New StreamWriter(filename)
                xs.Serialize(writer, col)
            End Using
        Catch ex As InvalidOperationException
            Throw New Exception("Check class cItem, all derrived classes must be listed with the [ XmlInclude(GetType(derrivedClass)) ] attribute!")
        End Try
    End Sub

    ''' <summary>
    ''' Counterpart of DeserializeObject(filename) without extra types for workspace files.
    ''' </summary>
    Public Shared Sub SerializeObject(ByVal filename As String, ByVal col As WorkspaceCollection)
        Try
            Dim xs As New XmlSerializer(GetType(WorkspaceCollection)) ' Change it with your own
            Using writer As New StreamWriter(filename)
                xs.Serialize(writer, col)
            End Using
        Catch ex As InvalidOperationException
            Throw New Exception("Check class cItem, all derrived classes must be listed with the [ XmlInclude(GetType(derrivedClass)) ] attribute!")
        End Try
    End Sub

    ' Ab hier ist alle für der Serialisierung zugeschnitten
    Public Shared Function DeserializeObject(ByVal filename As String, ByVal ExtraTypes() As System.Type) As WorkspaceCollection ' Item austauschen gegen ihres
        Try
            Using fs As New FileStream(filename, FileMode.Open, FileAccess.Read)
                Dim xs As New XmlSerializer(GetType(WorkspaceCollection), ExtraTypes) ' Change it with your own
                Dim o As WorkspaceCollection = CType(xs.Deserialize(fs), WorkspaceCollection)
                Return o
            End Using
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

    ''' <summary>
    ''' The file must have been written as a WorkspaceCollection, or Deserialize throws
    ''' InvalidOperationException.
    ''' </summary>
    Public Shared Function DeserializeObject(ByVal filename As String) As WorkspaceCollection ' Item austauschen gegen ihres
        Try
            Using fs As New FileStream(filename, FileMode.Open, FileAccess.Read)
                Dim xs As New XmlSerializer(GetType(WorkspaceCollection)) ' Change it with your own
                Dim o As WorkspaceCollection = CType(xs.Deserialize(fs), WorkspaceCollection)
                Return o
            End Using
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function


End Class


#End Region
