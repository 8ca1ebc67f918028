' Holds the application's settings as one shared object reached through Instance, which builds a
' default object on first read. The Save and Load pairs write or read that object at the single
' path from GetSettingPath. The XML pair goes through the public properties, and the binary pair
' goes through the private fields. Each Load replaces Instance only after deserialization
' succeeds, and binary loading resolves types through SettingsBinder, which accepts three type
' names. RenewSettings deletes the file, installs a fresh default object and writes it back in
' binary form, so callers change values through Instance and must call a Save method to persist
' them.
Imports System
Imports System.IO
Imports System.Windows.Forms


''' <summary>
''' BinaryFormatter serializes an object only when its type carries this attribute, and it stores
''' every private field below, so renaming or removing a field changes the layout that saved binary
''' files carry.
''' </summary>
<Serializable()> _
Public Class Settings

    '//////////////////////////////////////////////////////////////////
    'プロパティ
    '//////////////////////////////////////////////////////////////////
    '共通項目 ユーザID
    Private _UserID As String = ""
    '共通項目 ユーザKey
    Private _UserKey As String = ""
    '共通項目 拡張版ユーザID
    Private _ExpandedID As String = ""
    '共通項目 拡張版ユーザKey
    Private _ExpandedKey As String = ""
    '共通項目 拡張版フラグ
    Private _ExpandedFlag As Boolean = False
    '共通項目 シェアウェアフラグ
    Private _SharewareFlag As Boolean = False
    '共通項目 ソフトウェアID
    Private _SoftwareID As Integer = 47
    '共通項目 ソフトウェア記号
    Private _SoftwareString As String = "RE"
    '共通項目 メジャーバージョン番号
    Private _MajorVersionNo As Integer = My.Application.Info.Version.Major
    '共通項目 URL
    Private _URL As String = "http://www.vendor.example/"
    '共通項目 試用期間
    Private _TrialTime As Integer = 30

    '分割幅
    Private _SplitterDistance As Integer = 225
    'ウィンドウサイズ
    Private _WindowState As FormWindowState = FormWindowState.Normal
    'リネームパターン名
    Private _RenamePattern As String() = {"[フォルダ名]+ファイル名", "撮影日時+連番", "連番", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
    'リネームパターンカウント
    Private _RenamePatternCount As Integer = 10
    '隠しファイルの対象
    Private _HiddenFileFlag As Boolean = False
    '画像ボックスの表示
    Private _ShowImageBox As Boolean = False
    'サイズの表示
    Private _ShowSize As Boolean = True
    '種類の表示
    Private _ShowType As Boolean = True
    '画像サイズの表示
    Private _ShowImageSize As Boolean = False
    '撮影日時の表示
    Private _ShowTakeTime As Boolean = False
    '更新日時の表示
    Private _ShowUpdateTime As Boolean = True
    '作成日時の表示
    Private _ShowCreateTime As Boolean = True
    '拡張子を変更するインデックス
    Private _ChangeExtensionIndex As Integer = 0
    'リネームの対象フォルダ
    Private _RenameFolderIndex As Integer = 0
    'サブフォルダのリネームの対象
    Private _RenameSubFolderIndex As Integer = 0
    'フォルダ分類のインデックス
    Private _FolderClassificationIndex As Integer = 0
    'フォルダ分類のサフフォルダの対象
    Private _FolderClassificationCheckedSubFolder As Boolean = False
    '任意の部分を抽出の開始インデックス
    Private _FileNameStartIndex As Integer = 1
    '任意の部分を抽出の終了インデックス
    Private _FileNameEndIndex As Integer = 1
    '任意の日付をコピーのインデックス
    Private _DateTimeIndex As Integer = 0

    '//////////////////////////////////////////////////////////////////
    'メソッド
    '//////////////////////////////////////////////////////////////////
    '設定値を初期設定に設定しファイルを更新を行うメソッド
    Public Shared Sub RenewSettings()
        'ファイル削除
        File.Delete(GetSettingPath())
        'インスタンス化
        Instance = New Settings()
        'ファイル更新
        SaveToBinaryFile()
    End Sub
    ''' <summary>
    ''' XmlSerializer first runs the parameterless constructor, so any property absent from the file
    ''' keeps its initializer default. FileMode.Open throws when the file is missing, and because
    ''' Instance is assigned last, a missing or malformed file leaves the current Instance
    ''' unchanged.
    ''' </summary>
    Public Shared Sub LoadFromXmlFile()

        'ファイルストリームを開く
        Dim strFilePath = GetSettingPath()
        Dim obj As Object
        Using fs = New FileStream(strFilePath, FileMode.Open, FileAccess.Read)
            Dim xmlSer = New System.Xml.Serialization.XmlSerializer(GetType(Settings))
            obj = xmlSer.Deserialize(fs)
            'ファイルストリームを閉じる
        End Using
        'Singletonオブジェクトに代入
        Settings.Instance = CType(obj, Settings)

    End Sub

    ''' <summary>
    ''' Uses the same path as the binary methods, so the file holds whichever format was saved last
    ''' and must be read back with the matching Load method; FileMode.Create replaces any existing
    ''' file.
    ''' </summary>
    Public Shared Sub SaveToXmlFile()
        Dim strFilePath = GetSettingPath()

        Using fs = New FileStream(strFilePath, _
                            FileMode.Create, _
                            FileAccess.Write)
            ' XmlSerializer maps only public read/write instance properties, so the indexed
            ' RenamePattern is left out and RenamePatterns carries the array instead.
            Dim xmlSer = New System.Xml.Serialization.XmlSerializer(GetType(Settings))
            xmlSer.Serialize(fs, Settings.Instance)
        End Using
    End Sub

    ''' <summary>
    ''' Has the same missing-file and assign-last behavior as LoadFromXmlFile. BinaryFormatter
    ''' restores the private fields directly without running the constructor or field initializers,
    ''' so every value, including the version number, comes from the file.
    ''' </summary>
    Public Shared Sub LoadFromBinaryFile()
        '復元
        Dim strFilePath = GetSettingPath()
        Dim obj As Object
        Using fs As New System.IO.FileStream(strFilePath, _
            System.IO.FileMode.Open, System.IO.FileAccess.Read)

            Dim f As New _
                System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
            ' The binder must be set before Deserialize runs; type names in the stream are
            ' resolved through it, so a file that names a type it rejects ends in
            ' SerializationException and nothing is assigned.
            f.Binder = New SettingsBinder()

            obj = f.Deserialize(fs)
        End Using
        'Singletonオブジェクトに代入
        Settings.Instance = CType(obj, Settings)

    End Sub
    ''' <summary>
    ''' Writes all private fields of the current Instance, including the user and key strings, to
    ''' the settings path. RenewSettings calls this after installing a new default object, so the
    ''' file then holds defaults.
    ''' </summary>
    Public Shared Sub SaveToBinaryFile()
        'バイナリシリアライズ
        Dim strFilePath = GetSettingPath()
        Using fs As New System.IO.FileStream(strFilePath, _
                System.IO.FileMode.Create, System.IO.FileAccess.Write)

            Dim f As New _
                System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()

            f.Serialize(fs, Settings.Instance)
        End Using
    End Sub

    '設定ファイルに含まれる型のみ復元を許可する
    Private NotInheritable Class SettingsBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        ''' <summary>
        ''' Matches on typeName alone and ignores assemblyName, so a stream from another build still
        ''' binds if the full name matches. Example: "System.String[]" returns the string array
        ''' type, "System.Windows.Forms.FormWindowState" returns the enum, and any other name
        ''' reaches the Throw. A new field whose type is not named here may make LoadFromBinaryFile
        ''' throw.
        ''' </summary>
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            Select Case typeName
                Case GetType(Settings).FullName
                    Return GetType(Settings)
                Case GetType(String()).FullName
                    Return GetType(String())
                Case GetType(FormWindowState).FullName
                    Return GetType(FormWindowState)
            End Select
            Throw New System.Runtime.Serialization.SerializationException("許可されていない型です: " & typeName)
        End Function
    End Class

    ''' <summary>
    ''' Builds the one path shared by all four Load and Save methods and by RenewSettings:
    ''' strDataPath joined with the product name plus ".config". If strDataPath is D and ProductName
    ''' is Sample, the result is D\Sample.config.
    ''' </summary>
    Public Shared Function GetSettingPath() As String
        Dim strPath As String
        '設定ファイルパス設定
        strPath = Path.Combine(strDataPath, Application.ProductName + ".config")
        Return strPath
    End Function


    '//////////////////////////////////////////////////////////////////
    '実行
    '//////////////////////////////////////////////////////////////////
    'インスタンス生成
    <NonSerialized()> _
    Private Shared _instance As Settings
    'アクセサ定義
    <System.Xml.Serialization.XmlIgnore()> _
    Public Shared Property Instance() As Settings
        Get
            ' The first read creates the object, and so does any read after Instance was set to
            ' Nothing, so the getter never returns Nothing.
            If _instance Is Nothing Then
                _instance = New Settings()
            End If
            Return _instance
        End Get
        Set(ByVal Value As Settings)
            ' The Load methods and RenewSettings swap in a whole new object here, so code that
            ' kept an earlier Instance reference keeps seeing the old values.
            _instance = Value
        End Set
    End Property

    Public Property UserID() As String
        Get
            Return _UserID
        End Get
        Set(ByVal Value As String)
            _UserID = Value
        End Set
    End Property
    Public Property UserKey() As String
        Get
            Return _UserKey
        End Get
        Set(ByVal Value As String)
            _UserKey = Value
        End Set
    End Property
    Public Property ExpandedID() As String
        Get
            Return _ExpandedID
        End Get
        Set(ByVal Value As String)
            _ExpandedID = Value
        End Set
    End Property
    Public Property ExpandedKey() As String
        Get
            Return _ExpandedKey
        End Get
        Set(ByVal Value As String)
            _ExpandedKey = Value
        End Set
    End Property
    Public Property ExpandedFlag() As Boolean
        Get
            Return _ExpandedFlag
        End Get
        Set(ByVal Value As Boolean)
            _ExpandedFlag = Value
        End Set
    End Property
    Public Property SharewareFlag() As Boolean
        Get
            Return _SharewareFlag
        End Get
        Set(ByVal Value As Boolean)
            _SharewareFlag = Value
        End Set
    End Property
    Public Property SoftwareID() As Integer
        Get
            Return _SoftwareID
        End Get
        Set(ByVal Value As Integer)
            _SoftwareID = Value
        End Set
    End Property
    ''' <summary>
    ''' The constructor fills this from the running assembly's major version, but both Load methods
    ''' overwrite it with the stored number, so after loading it can differ from
    ''' My.Application.Info.Version.Major.
    ''' </summary>
    Public Property MajorVersionNo() As Integer
        Get
            Return _MajorVersionNo
        End Get
        Set(ByVal Value As Integer)
            _MajorVersionNo = Value
        End Set
    End Property
    Public Property SoftwareString() As String
        Get
            Return _SoftwareString
        End Get
        Set(ByVal Value As String)
            _SoftwareString = Value
        End Set
    End Property
    Public Property URL() As String
        Get
            Return _URL
        End Get
        Set(ByVal Value As String)
            _URL = Value
        End Set
    End Property
    Public Property TrialTime() As Integer
        Get
            Return _TrialTime
        End Get
        Set(ByVal Value As Integer)
            _TrialTime = Value
        End Set
    End Property

    Public Property WindowState() As FormWindowState
        Get
            Return _WindowState
        End Get
        Set(ByVal Value As FormWindowState)
            _WindowState = Value
        End Set
    End Property

    Public Property SplitterDistance() As Integer
        Get
            Return _SplitterDistance
        End Get
        Set(ByVal Value As Integer)
            _SplitterDistance = Value
        End Set
    End Property

    ''' <summary>
    ''' Default indexed property over the pattern array. The default array has twenty entries, the
    ''' most patterns dlgOption allows, and a loaded file brings its own array length.
    ''' RenamePatternCount is stored separately and does not resize the array.
    ''' </summary>
    Default Public Property RenamePattern(ByVal Index As Integer) As String
        Get
            ' Index must lie between 0 and the array's upper bound; an index past it throws
            ' IndexOutOfRangeException and never grows the array.
            Return _RenamePattern(Index)
        End Get
        Set(ByVal Value As String)
            _RenamePattern(Index) = Value
        End Set
    End Property

    ''' <summary>
    ''' The whole pattern array, which the XML methods read and write; XmlSerializer skips the
    ''' indexed property above.
    ''' </summary>
    Public Property RenamePatterns() As String()
        Get
            ' Returns the array itself, not a copy, so a caller writing into the returned array
            ' changes the settings directly.
            Return _RenamePattern
        End Get
        Set(ByVal Value As String())
            _RenamePattern = Value
        End Set
    End Property

    Public Property HiddenFileFlag() As Boolean
        Get
            Return _HiddenFileFlag
        End Get
        Set(ByVal Value As Boolean)
            _HiddenFileFlag = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to 10 while the default array has twenty slots; nothing here ties the two together,
    ''' so the count must stay within the array length before it is used as a bound.
    ''' </summary>
    Public Property RenamePatternCount() As Integer
        Get
            Return _RenamePatternCount
        End Get
        Set(ByVal Value As Integer)
            _RenamePatternCount = Value
        End Set
    End Property

    Public Property ShowImageBox() As Boolean
        Get
            Return _ShowImageBox
        End Get
        Set(ByVal Value As Boolean)
            _ShowImageBox = Value
        End Set
    End Property

    Public Property ShowSize() As Boolean
        Get
            Return _ShowSize
        End Get
        Set(ByVal Value As Boolean)
            _ShowSize = Value
        End Set
    End Property

    Public Property ShowType() As Boolean
        Get
            Return _ShowType
        End Get
        Set(ByVal Value As Boolean)
            _ShowType = Value
        End Set
    End Property

    Public Property ShowImageSize() As Boolean
        Get
            Return _ShowImageSize
        End Get
        Set(ByVal Value As Boolean)
            _ShowImageSize = Value
        End Set
    End Property

    Public Property ShowTakeTime() As Boolean
        Get
            Return _ShowTakeTime
        End Get
        Set(ByVal Value As Boolean)
            _ShowTakeTime = Value
        End Set
    End Property

    Public Property ShowUpdateTime() As Boolean
        Get
            Return _ShowUpdateTime
        End Get
        Set(ByVal Value As Boolean)
            _ShowUpdateTime = Value
        End Set
    End Property

    Public Property ShowCreateTime() As Boolean
        Get
            Return _ShowCreateTime
        End Get
        Set(ByVal Value As Boolean)
            _ShowCreateTime = Value
        End Set
    End Property

    Public Property ChangeExtensionIndex() As Integer
        Get
            Return _ChangeExtensionIndex
        End Get
        Set(ByVal Value As Integer)
            _ChangeExtensionIndex = Value
        End Set
    End Property

    Public Property RenameFolderIndex() As Integer
        Get
            Return _RenameFolderIndex
        End Get
        Set(ByVal Value As Integer)
            _RenameFolderIndex = Value
        End Set
    End Property

    Public Property RenameSubFolderIndex() As Integer
        Get
            Return _RenameSubFolderIndex
        End Get
        Set(ByVal Value As Integer)
            _RenameSubFolderIndex = Value
        End Set
    End Property

    Public Property FolderClassificationIndex() As Integer
        Get
            Return _FolderClassificationIndex
        End Get
        Set(ByVal Value As Integer)
            _FolderClassificationIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to 1, unlike the other index settings, which default to 0.
    ''' </summary>
    Public Property FileNameStartIndex() As Integer
        Get
            Return _FileNameStartIndex
        End Get
        Set(ByVal Value As Integer)
            _FileNameStartIndex = Value
        End Set
    End Property

    Public Property FileNameEndIndex() As Integer
        Get
            Return _FileNameEndIndex
        End Get
        Set(ByVal Value As Integer)
            _FileNameEndIndex = Value
        End Set
    End Property

    Public Property DateTimeIndex() As Integer
        Get
            Return _DateTimeIndex
        End Get
        Set(ByVal Value As Integer)
            _DateTimeIndex = Value
        End Set
    End Property

    Public Property FolderClassificationCheckedSubFolder() As Boolean
        Get
            Return _FolderClassificationCheckedSubFolder
        End Get
        Set(ByVal Value As Boolean)
            _FolderClassificationCheckedSubFolder = Value
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer needs this public parameterless constructor. The field initializers run before
    ''' its empty body, and they supply every default value.
    ''' </summary>
    Public Sub New()

    End Sub
End Class
