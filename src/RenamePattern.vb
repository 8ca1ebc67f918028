' Holds a list of rename steps plus a category number as one shared RenamePattern, and stores it
' as a BinaryFormatter file under the user's Documents folder. Callers read and change the current
' pattern through Instance and the indexed RenameKind properties. They then persist it with
' SaveToBinaryFile or replace it with LoadFromBinaryFile, and both resolve the file name through
' GetRenamePatternPath. Loading goes through a nested binder that rejects serialized types from
' any assembly other than this one. RenewSettings deletes the settings file, starts a default
' pattern and writes it straight back out.
Imports System
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Windows.Forms
Imports System.Xml.XPath
Imports System.Xml.Serialization


<Serializable()> _
Public Class RenamePattern

    Private _RenameCategory As Integer
    Public Property RenameCategory() As Integer
        Get
            Return Me._RenameCategory
        End Get
        Set(ByVal Value As Integer)
            Me._RenameCategory = Value
        End Set
    End Property

    ''' <summary>
    ''' One rename step: Index picks the operation and the three strings carry its parameters; it is
    ''' marked Serializable so the array of steps can be written with the pattern.
    ''' </summary>
    <Serializable()> _
    Public Structure RenameKindStructure
        Private _Index As Integer
        Private _SubKind1 As String
        Private _SubKind2 As String
        Private _SubKind3 As String

        Public Sub New(ByVal Index As Integer, ByVal SubKind1 As String, ByVal SubKind2 As String, ByVal SubKind3 As String)
            Me._Index = Index
            Me._SubKind1 = SubKind1
            Me._SubKind2 = SubKind2
            Me._SubKind3 = SubKind3
        End Sub

        Public Property Index() As Integer
            Get
                Return Me._Index
            End Get
            Set(ByVal Value As Integer)
                Me._Index = Value
            End Set
        End Property
        Public Property SubKind1() As String
            Get
                Return Me._SubKind1
            End Get
            Set(ByVal Value As String)
                Me._SubKind1 = Value
            End Set
        End Property
        Public Property SubKind2() As String
            Get
                Return Me._SubKind2
            End Get
            Set(ByVal Value As String)
                Me._SubKind2 = Value
            End Set
        End Property
        Public Property SubKind3() As String
            Get
                Return Me._SubKind3
            End Get
            Set(ByVal Value As String)
                Me._SubKind3 = Value
            End Set
        End Property
    End Structure
    ''' <summary>
    ''' One slot per rename step, indexed 0 to RenameProcessCount - 1; a new pattern starts with
    ''' every slot at Index 0 and all three strings Nothing.
    ''' </summary>
    Private _RenameKind(RenameProcessCount - 1) As RenameKindStructure
    ''' <summary>
    ''' Default property, so pattern(i) reads or writes step i's Index. Because the element is an
    ''' array slot, assigning to its member changes the stored step in place rather than a copy; an
    ''' i outside the array throws IndexOutOfRangeException.
    ''' </summary>
    Default Public Property RenameKindIndex(ByVal i As Integer) As Integer
        Get
            Return Me._RenameKind(i).Index
        End Get
        Set(ByVal Value As Integer)
            Me._RenameKind(i).Index = Value
        End Set
    End Property
    Public Property RenameKindSubKind1(ByVal i As Integer) As String
        Get
            Return Me._RenameKind(i).SubKind1
        End Get
        Set(ByVal Value As String)
            Me._RenameKind(i).SubKind1 = Value
        End Set
    End Property
    Public Property RenameKindSubKind2(ByVal i As Integer) As String
        Get
            Return Me._RenameKind(i).SubKind2
        End Get
        Set(ByVal Value As String)
            Me._RenameKind(i).SubKind2 = Value
        End Set
    End Property
    Public Property RenameKindSubKind3(ByVal i As Integer) As String
        Get
            Return Me._RenameKind(i).SubKind3
        End Get
        Set(ByVal Value As String)
            Me._RenameKind(i).SubKind3 = Value
        End Set
    End Property


    <NonSerializedAttribute()> Private Shared _instance As RenamePattern
    ''' <summary>
    ''' A pattern is created on the first read when none has been assigned, so readers never get
    ''' Nothing. LoadFromBinaryFile and RenewSettings swap in a new object through the setter, so
    ''' any code holding the old reference keeps the old data.
    ''' </summary>
    <XmlIgnore()> Public Shared Property Instance() As RenamePattern
        Get
            If _instance Is Nothing Then
                _instance = New RenamePattern()
            End If
            Return _instance
        End Get
        Set(ByVal value As RenamePattern)
            _instance = value
        End Set
    End Property
    ''' <summary>
    ''' Deletes the file at Settings.GetSettingPath (File.Delete does not fail when that file is
    ''' absent), replaces the current pattern with a default one, and overwrites strFileName in the
    ''' pattern folder with it.
    ''' </summary>
    Public Shared Sub RenewSettings(ByVal strFileName As String)
        System.IO.File.Delete(Settings.GetSettingPath)
        Instance = New RenamePattern
        Call SaveToBinaryFile(strFileName)
    End Sub
    ''' <summary>
    ''' Opens the file read-only, so a missing file throws before anything changes. Instance is
    ''' replaced only after deserialization and the cast both succeed, so on any exception the
    ''' current pattern stays as it was.
    ''' </summary>
    Public Shared Sub LoadFromBinaryFile(ByVal strFileName As String)
        Dim strFilePath As String = GetRenamePatternPath(strFileName)
        Dim obj As Object
        Using fs As New FileStream(strFilePath, FileMode.Open, FileAccess.Read)
            Dim bf As New BinaryFormatter()
            'このアプリケーションの型以外は復元しない
            bf.Binder = New RenamePatternBinder()

            '読み込んで逆シリアル化する
            obj = bf.Deserialize(fs)

            '閉じる
        End Using

        'RenamePattern.Instanceを復元
        RenamePattern.Instance = CType(obj, RenamePattern)
    End Sub
    ''' <summary>
    ''' FileMode.Create truncates an existing file or makes a new one, but the RenamePattern folder
    ''' itself must already exist. Reading Instance here creates a default pattern if none has been
    ''' set yet.
    ''' </summary>
    Public Shared Sub SaveToBinaryFile(ByVal strFileName As String)
        Dim strFilePath As String = GetRenamePatternPath(strFileName)
        Using fs As New FileStream( _
            strFilePath, FileMode.Create, FileAccess.Write)
            Dim bf As New BinaryFormatter()

            'シリアル化し、バイナリファイルに書き込む
            bf.Serialize(fs, RenamePattern.Instance)

            '閉じる
        End Using
    End Sub
    ''' <summary>
    ''' Builds Documents\ProductName\RenamePattern\strFileName, so "a.dat" gives
    ''' ...\RenamePattern\a.dat. An empty name makes the last Combine return the folder itself,
    ''' which is how ucRenameCategory3 lists the saved files.
    ''' </summary>
    Public Shared Function GetRenamePatternPath(ByVal strFileName As String) As String
        Dim strFolderPath As String = System.IO.Path.Combine( _
            Environment.GetFolderPath(Environment.SpecialFolder.Personal), _
            My.Application.Info.ProductName)
        Dim strFilePath As String = System.IO.Path.Combine( _
            System.IO.Path.Combine(strFolderPath, "RenamePattern"), _
            strFileName)
        Return strFilePath
    End Function

    ''' <summary>
    ''' Used only when loading. It compares just the simple assembly name, case-insensitively, so a
    ''' different version of this assembly still passes.
    ''' </summary>
    Private NotInheritable Class RenamePatternBinder
        Inherits SerializationBinder

        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            Dim strOwnName As String = GetType(RenamePattern).Assembly.GetName().Name
            Dim strRequestedName As String = New System.Reflection.AssemblyName(assemblyName).Name
            If Not String.Equals(strRequestedName, strOwnName, StringComparison.OrdinalIgnoreCase) Then
                Throw New SerializationException("許可されていない型です: " & typeName)
            End If
            ' Nothing tells BinaryFormatter to resolve the type with its own default lookup; the
            ' check above only decides whether the type is allowed at all.
            Return Nothing
        End Function
    End Class

End Class
