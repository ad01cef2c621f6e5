''' <summary>
''' Holds a file path split into directory, base name and extension, and joins them back with a
''' backslash and a dot. The parsing constructor splits at the last backslash and the last dot; the
''' empty constructor leaves all three parts to be set through the properties.
''' </summary>
Public Class oFile
    Private m_FileName As String
    Private m_Path As String
    Private m_Exten As String
    Public Property FileName() As String
        Get
            Return m_FileName
        End Get
        Set(ByVal Value As String)
            m_FileName = Value
        End Set
    End Property
    Public Property Path() As String
        Get
            Return m_Path
        End Get
        Set(ByVal Value As String)
            m_Path = Value
        End Set
    End Property
    Public Property Exten() As String
        Get
            Return m_Exten
        End Get
        Set(ByVal Value As String)
            m_Exten = Value
        End Set
    End Property

    Public ReadOnly Property FullFileName() As String
        Get
            ' Adds the dot only when Exten is not empty, so Path C:\docs, FileName readme and an
            ' empty Exten give C:\docs\readme.
            FullFileName = m_Path & "\" & m_FileName & IIf(m_Exten = "", "", "." & m_Exten)
        End Get
    End Property

    Public Sub New()
    End Sub
    Public Sub New(ByVal thisFullFileName As String)

        Dim sFile As String
        Dim aFile() As String
        Dim aExten() As String
        aFile = Split(thisFullFileName, "\")
        sFile = aFile(UBound(aFile))
        aExten = Split(sFile, ".")
        ' The extension is the part after the last dot: my.file.txt gives FileName my.file, Exten
        ' txt. A name with no dot has no Exten.
        If UBound(aExten) > 0 Then
            m_Exten = aExten(UBound(aExten))
            m_FileName = Left(sFile, Len(sFile) - Len(m_Exten) - 1)
        Else
            m_Exten = ""
            m_FileName = sFile
        End If
        ' Removes \name.ext from the input, so C:\docs\report.txt gives Path C:\docs, FileName
        ' report and Exten txt.
        m_Path = Replace(thisFullFileName, "\" & sFile, "")
    End Sub

End Class
