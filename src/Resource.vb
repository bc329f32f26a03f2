Imports System.IO
Imports System.Reflection
Imports System.Drawing

''' <summary>
''' Reads embedded resources. Names are scoped by the namespace of the assembly's first exported
''' type.
''' </summary>
Public Class Resource
    Public Class EmptyAssemblyException : Inherits ApplicationException
        Sub New()
            Throw New ApplicationException("Resource cannot be loaded, as the assembly is empty.")
        End Sub
    End Class

    ' -------------------------------------------------------
    '
    ' A method for getting the embedded resource as text
    Public Shared Function GetText(ByVal name As String, _
                Optional ByVal asm As Assembly = Nothing) As String
        ' creating a stream reader as text file
        Dim rdr As _
            New StreamReader(GetStream(name, asm))
        ' returning the content
        Dim content As String = rdr.ReadToEnd()
        rdr.Close()
        Return content
    End Function

    ' A method for getting the embedded resource as icon
    Public Shared Function GetIcon(ByVal name As String, _
                    Optional ByVal asm As Assembly = Nothing) As Icon
        Dim stream As Stream = GetStream(name, asm)
        ' creating the icon object
        GetIcon = New Icon(stream)
        stream.Close()
    End Function

    ' A method for getting the embedded resource as bitmap
    Public Shared Function GetBitmap(ByVal name As String, _
                    Optional ByVal asm As Assembly = Nothing) As Bitmap
        Dim stream As Stream = GetStream(name, asm)
        ' creating the bitmap object
        GetBitmap = New Bitmap(stream)
        ' The stream stays open: GDI+ reads from it for as long as the bitmap lives.
    End Function

    ' A method for getting the embedded resource as image
    Public Shared Function GetImage(ByVal name As String, _
                    Optional ByVal asm As Assembly = Nothing) As Image
        Dim stream As Stream = GetStream(name, asm)
        ' creating the image object
        GetImage = Image.FromStream(stream)
        ' The stream stays open: GDI+ reads from it for as long as the image lives.
    End Function

    ' A method for getting the embedded resource as a collection of bytes
    Public Shared Function GetBytes(ByVal name As String, _
                Optional ByVal asm As Assembly = Nothing) As Byte()
        ' creating a blank array of bytes
        Dim array() As Byte
        Dim stream As Stream = GetStream(name, asm)
        ' A zero-length stream gives an empty array, since ReDim to -1 allocates no elements.
        ReDim array(CInt(stream.Length) - 1)
        ' reading from the stream to the array
        stream.Read(array, 0, CInt(stream.Length))
        stream.Close()
        Return array
    End Function

    ' -------------------------------------------------------
    ' 
    'A method for getting the embedded resource as stream
    Public Shared Function GetStream(ByVal name As String, _
                        ByVal asm As Assembly) As Stream

        ' as default, we're using the entry assembly
        If asm Is Nothing Then
            ' With no assembly given, the entry assembly is used.
            asm = Assembly.GetEntryAssembly()
        End If
        ' getting the first type
        Dim types() As Type = _
              asm.GetExportedTypes()
        ' An assembly with no public types has no namespace to scope the name. Constructing
        ' EmptyAssemblyException then raises an ApplicationException carrying its message. A
        ' missing resource name returns Nothing.
        If Not types Is Nothing AndAlso _
            types.Length > 0 Then
            ' returns the corresponding Stream object
            Return asm.GetManifestResourceStream( _
            types(0), name)
        End If
        ' throwing the relavant exception
        Throw New EmptyAssemblyException()
    End Function
End Class
