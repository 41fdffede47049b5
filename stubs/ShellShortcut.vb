' Stand-in for the ShellLink sample's ShellShortcut class, which no package registry serves. It
' reads the .lnk file itself, after the Shell Link binary file format: the header's icon index and
' show command, the LinkInfo local base path, and the string data's name, arguments and icon
' location. It only reads; nothing is written back to the file.
Imports System.IO
Imports System.Text

Namespace Global.MSjogren.Samples.ShellLink.VB

    Public Class ShellShortcut

        ' LinkFlags of the header.
        Private Const HasLinkTargetIDList As Integer = &H1
        Private Const HasLinkInfo As Integer = &H2
        Private Const HasName As Integer = &H4
        Private Const HasRelativePath As Integer = &H8
        Private Const HasWorkingDir As Integer = &H10
        Private Const HasArguments As Integer = &H20
        Private Const HasIconLocation As Integer = &H40
        Private Const IsUnicode As Integer = &H80
        ' LinkInfoFlags: the LinkInfo holds a volume and a local base path.
        Private Const VolumeIDAndLocalBasePath As Integer = &H1

        Private m_Description As String = ""
        Private m_Path As String = ""
        Private m_Arguments As String = ""
        Private m_IconPath As String = ""
        Private m_IconIndex As Integer
        Private m_WindowStyle As ProcessWindowStyle = ProcessWindowStyle.Normal

        Public Sub New(ByVal linkPath As String)
            Using reader As New BinaryReader(File.OpenRead(linkPath))
                Dim stream As Stream = reader.BaseStream
                stream.Seek(20, SeekOrigin.Begin)
                Dim flags As Integer = reader.ReadInt32()
                stream.Seek(56, SeekOrigin.Begin)
                m_IconIndex = reader.ReadInt32()
                ' The show command: 3 is SW_SHOWMAXIMIZED, 7 SW_SHOWMINNOACTIVE, anything else a
                ' normal window.
                Select Case reader.ReadInt32()
                    Case 3
                        m_WindowStyle = ProcessWindowStyle.Maximized
                    Case 7
                        m_WindowStyle = ProcessWindowStyle.Minimized
                End Select
                ' The header is 76 bytes long.
                stream.Seek(76, SeekOrigin.Begin)
                If (flags And HasLinkTargetIDList) <> 0 Then
                    stream.Seek(reader.ReadUInt16(), SeekOrigin.Current)
                End If
                If (flags And HasLinkInfo) <> 0 Then
                    Dim infoStart As Long = stream.Position
                    Dim infoSize As Integer = reader.ReadInt32()
                    reader.ReadInt32()
                    Dim infoFlags As Integer = reader.ReadInt32()
                    reader.ReadInt32()
                    Dim basePathOffset As Integer = reader.ReadInt32()
                    reader.ReadInt32()
                    Dim suffixOffset As Integer = reader.ReadInt32()
                    If (infoFlags And VolumeIDAndLocalBasePath) <> 0 Then
                        m_Path = ReadAnsiAt(reader, infoStart + basePathOffset) & ReadAnsiAt(reader, infoStart + suffixOffset)
                    End If
                    stream.Seek(infoStart + infoSize, SeekOrigin.Begin)
                End If
                Dim unicode As Boolean = (flags And IsUnicode) <> 0
                If (flags And HasName) <> 0 Then m_Description = ReadStringData(reader, unicode)
                If (flags And HasRelativePath) <> 0 Then ReadStringData(reader, unicode)
                If (flags And HasWorkingDir) <> 0 Then ReadStringData(reader, unicode)
                If (flags And HasArguments) <> 0 Then m_Arguments = ReadStringData(reader, unicode)
                If (flags And HasIconLocation) <> 0 Then m_IconPath = ReadStringData(reader, unicode)
            End Using
        End Sub

        ' A NUL-terminated string in the system code page, at a given place in the file.
        Private Shared Function ReadAnsiAt(ByVal reader As BinaryReader, ByVal position As Long) As String
            reader.BaseStream.Seek(position, SeekOrigin.Begin)
            Dim bytes As New List(Of Byte)
            Dim b As Byte = reader.ReadByte()
            While b <> 0
                bytes.Add(b)
                b = reader.ReadByte()
            End While
            Return Encoding.Default.GetString(bytes.ToArray())
        End Function

        ' A StringData entry: a count of characters, then the characters, with no NUL.
        Private Shared Function ReadStringData(ByVal reader As BinaryReader, ByVal unicode As Boolean) As String
            Dim count As Integer = reader.ReadUInt16()
            If unicode Then Return Encoding.Unicode.GetString(reader.ReadBytes(count * 2))
            Return Encoding.Default.GetString(reader.ReadBytes(count))
        End Function

        Public ReadOnly Property Description() As String
            Get
                Return m_Description
            End Get
        End Property

        Public ReadOnly Property Path() As String
            Get
                Return m_Path
            End Get
        End Property

        Public ReadOnly Property Arguments() As String
            Get
                Return m_Arguments
            End Get
        End Property

        Public ReadOnly Property IconPath() As String
            Get
                Return m_IconPath
            End Get
        End Property

        Public ReadOnly Property IconIndex() As Integer
            Get
                Return m_IconIndex
            End Get
        End Property

        Public ReadOnly Property WindowStyle() As ProcessWindowStyle
            Get
                Return m_WindowStyle
            End Get
        End Property

    End Class

End Namespace
