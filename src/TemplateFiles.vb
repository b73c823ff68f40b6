' Locates template files by name in three places: a Templates folder under the settings folder, a
' Templates folder beside the executing assembly, and the assembly's embedded resources. Load
' tries them in that order and returns the first hit as an in-memory stream rewound to the start,
' or Nothing. GetFileNames and FileExists scan the same places, shortening each resource name to
' its last two dot-separated parts. Folder paths and the resource list are worked out on first use
' and cached.
Imports System.IO, System.Reflection

Public Class TemplateFiles

    ' Template locations, from most important to least important; the first match wins
    Private Shared ms_strTemplateGlobalPath As String
    ''' <summary>
    ''' Built once on first read from clsSettings.SettingsFolder; if that folder changes later, the
    ''' change is not picked up.
    ''' </summary>
    Private Shared ReadOnly Property TemplateGlobalPath() As String
        Get
            If ms_strTemplateGlobalPath Is Nothing Then ms_strTemplateGlobalPath = IO.Path.Combine(clsSettings.SettingsFolder, "Templates")
            Return ms_strTemplateGlobalPath
        End Get
    End Property
    Private Shared ms_strTemplateLocalPath As String
    ''' <summary>
    ''' Folder named Templates beside the executing assembly's file, also worked out only once.
    ''' </summary>
    Private Shared ReadOnly Property TemplateLocalPath() As String
        Get
            If ms_strTemplateLocalPath Is Nothing Then ms_strTemplateLocalPath = IO.Path.Combine(IO.Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location), "Templates")
            Return ms_strTemplateLocalPath
        End Get
    End Property
    Private Shared ms_astrResourceNames() As String
    ''' <summary>
    ''' Manifest resource names, read once and reused by LoadResource and DoesResourceExist.
    ''' </summary>
    Private Shared ReadOnly Property ResourceNames() As String()
        Get
            If ms_astrResourceNames Is Nothing Then ms_astrResourceNames = Assembly.GetExecutingAssembly.GetManifestResourceNames()
            Return ms_astrResourceNames
        End Get
    End Property

    ''' <summary>
    ''' Lists names from the global folder, then the local folder, then the resources. Folder names
    ''' are kept once each by a case-sensitive check, but resource names are added without that
    ''' check, so a template that exists both as a file and as a resource appears twice.
    ''' </summary>
    Public Shared Function GetFileNames() As List(Of String)
        Dim lstResult As New List(Of String)
        Dim strFilename As String, strResource As String, iPos As Integer
        If Directory.Exists(TemplateGlobalPath) Then
            For Each strFilename In Directory.GetFiles(TemplateGlobalPath)
                strFilename = Path.GetFileName(strFilename)
                If Not lstResult.Contains(strFilename) Then
                    lstResult.Add(strFilename)
                End If
            Next
        End If

        If Directory.Exists(TemplateLocalPath) Then
            For Each strFilename In Directory.GetFiles(TemplateLocalPath)
                strFilename = Path.GetFileName(strFilename)
                If Not lstResult.Contains(strFilename) Then
                    lstResult.Add(strFilename)
                End If
            Next
        End If


        For Each strResource In Assembly.GetExecutingAssembly().GetManifestResourceNames()
            ' Keeps only the last two dot-separated parts, so 'App.Sms.xslt' gives 'Sms.xslt'. A
            ' name with a single dot, such as 'Sms.xslt', stays whole, and a name with no dot or
            ' only a leading dot is skipped.
            iPos = strResource.LastIndexOf("."c)
            If iPos > 0 Then
                iPos = strResource.Substring(0, iPos).LastIndexOf("."c)
                If iPos > 0 Then
                    strResource = strResource.Substring(iPos + 1)
                End If
                ' Names ending in .resources, as compiled resource bundles do, are left out.
                If Not strResource.EndsWith(".resources") Then
                    lstResult.Add(strResource)
                End If
            End If
        Next

        Return lstResult
    End Function

    ''' <summary>
    ''' Checks a name against the same three sources and the same shortened resource names as
    ''' GetFileNames, ignoring case and returning at the first match.
    ''' </summary>
    Public Shared Function FileExists(ByVal strFile As String) As Boolean
        Dim strFilename As String, strResource As String, iPos As Integer

        If Directory.Exists(TemplateGlobalPath) Then
            For Each strFilename In Directory.GetFiles(TemplateGlobalPath)
                strFilename = Path.GetFileName(strFilename)
                If String.Equals(strFile, strFilename, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
        End If

        If Directory.Exists(TemplateLocalPath) Then
            For Each strFilename In Directory.GetFiles(TemplateLocalPath)
                strFilename = Path.GetFileName(strFilename)
                If String.Equals(strFile, strFilename, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
        End If


        For Each strResource In Assembly.GetExecutingAssembly().GetManifestResourceNames()
            iPos = strResource.LastIndexOf("."c)
            If iPos > 0 Then
                iPos = strResource.Substring(0, iPos).LastIndexOf("."c)
                If iPos > 0 Then
                    strResource = strResource.Substring(iPos + 1)
                End If
                If Not strResource.EndsWith(".resources") Then
                    If String.Equals(strFile, strResource, StringComparison.OrdinalIgnoreCase) Then Return True
                End If
            End If
        Next


        Return False
    End Function

    ''' <summary>
    ''' Returns the first hit in the order global folder, local folder, embedded resource, so a file
    ''' in the settings folder overrides a bundled template of the same name. Nothing means no
    ''' source has it, and it is passed straight to the caller.
    ''' </summary>
    Public Shared Function Load(ByVal strFile As String) As MemoryStream
        Dim msResult As MemoryStream = LoadGlobalFile(strFile)
        If msResult Is Nothing Then msResult = LoadLocalFile(strFile)
        If msResult Is Nothing Then msResult = LoadResource(strFile)
        Return msResult
    End Function

    ''' <summary>
    ''' Copies the whole file into memory so the file is closed before returning, then rewinds the
    ''' copy so readers start at byte 0. Returning Nothing when the file is absent lets Load fall
    ''' through to the next source.
    ''' </summary>
    Public Shared Function LoadGlobalFile(ByVal strFile As String) As MemoryStream
        Dim strFullFile As String = IO.Path.Combine(TemplateGlobalPath, strFile)
        If File.Exists(strFullFile) Then
            Dim msResult As New MemoryStream()
            Using fsXsl As New FileStream(strFullFile, FileMode.Open, FileAccess.Read)
                fsXsl.CopyTo(msResult)
                fsXsl.Close()
            End Using
            msResult.Position = 0
            Return msResult
        Else
            Return Nothing 'template not found
        End If
    End Function

    ''' <summary>
    ''' Works like LoadGlobalFile, but looks in the Templates folder beside the assembly.
    ''' </summary>
    Public Shared Function LoadLocalFile(ByVal strFile As String) As MemoryStream
        Dim strFullFile As String = IO.Path.Combine(TemplateLocalPath, strFile)
        If File.Exists(strFullFile) Then
            Dim msResult As New MemoryStream()
            Using fsXsl As New FileStream(strFullFile, FileMode.Open, FileAccess.Read)
                fsXsl.CopyTo(msResult)
                fsXsl.Close()
            End Using
            msResult.Position = 0
            Return msResult
        Else
            Return Nothing 'template not found
        End If
    End Function

    Public Shared Function LoadResource(ByVal strResource As String) As MemoryStream
        ' Only manifest names of the form AssemblyName.strResource can match, so 'Sms.xslt' in
        ' assembly 'App' looks for 'App.Sms.xslt'.
        Dim strManifestResourceName As String = Assembly.GetExecutingAssembly().GetName().Name & "." & strResource
        ' The check comes first because GetManifestResourceStream returns Nothing for a name it
        ' does not know. The check ignores case, so the stream is opened under the resource's own
        ' name.
        If DoesResourceExist(strManifestResourceName) Then
            Dim msResult As New MemoryStream()
            Using sResource As Stream = Assembly.GetExecutingAssembly.GetManifestResourceStream(Array.Find(ResourceNames, Function(strName) strName.Equals(strManifestResourceName, StringComparison.OrdinalIgnoreCase)))
                sResource.CopyTo(msResult)
                sResource.Close()
            End Using
            msResult.Position = 0
            Return msResult
        Else
            Return Nothing 'template not found
        End If
    End Function

    ''' <summary>
    ''' Case-insensitive search of the cached resource names.
    ''' </summary>
    Private Shared Function DoesResourceExist(ByVal strFullResourceName As String) As Boolean
        Dim asrResourceNames() As String = ResourceNames
        For Each strResourceName As String In asrResourceNames
            If strResourceName.Equals(strFullResourceName, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

End Class
