Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports System.Resources
Imports System.Text.RegularExpressions
Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' Writes one blank-art .resources file per class that builds a ComponentResourceManager in its designer file:
''' every key the designer reads through resources.GetObject gets a blank Bitmap (a PictureBox's Size, else 16x16),
''' a blank 16x16/32x32 Icon, or an ImageListStreamer of as many blank images as the list's SetKeyName calls.
''' Usage: mono MakeResources.exe src src/Resources
''' </summary>
Module MakeResources
    Sub Main(args() As String)
        For Each f In Directory.GetFiles(args(0), "*.vb", SearchOption.AllDirectories)
            Dim t = File.ReadAllText(f)
            Dim m = Regex.Match(t, "ComponentResourceManager\(GetType\((\w+)\)\)")
            If Not m.Success Then Continue For
            Using w As New ResourceWriter(Path.Combine(args(1), m.Groups(1).Value & ".resources"))
                For Each g As Match In Regex.Matches(t, "GetObject\(""(([^""]+)\.\w+)""\), [\w.]+\.(\w+)\)")
                    Dim key = g.Groups(1).Value, ctl = Regex.Escape(g.Groups(2).Value)
                    Select Case g.Groups(3).Value
                        Case "Icon"
                            w.AddResource(key, New Icon(New MemoryStream(BlankIcon())))
                        Case "Image"
                            Dim s = Regex.Match(t, "Me\." & ctl & " = New System\.Windows\.Forms\.PictureBox[\s\S]*?Me\." & ctl & "\.Size = New System\.Drawing\.Size\((\d+), (\d+)\)")
                            w.AddResource(key, If(s.Success, New Bitmap(CInt(s.Groups(1).Value), CInt(s.Groups(2).Value)), New Bitmap(16, 16)))
                        Case "ImageListStreamer"
                            Dim n = Regex.Matches(t, "Me\." & ctl & "\.Images\.SetKeyName\(").Count
                            Dim px = If(Regex.IsMatch(t, "Me\." & ctl & "\.Images\.SetKeyName\(\d+, ""\w*32\.ico""\)"), 32, 16)
                            Dim il As New ImageList With {.ColorDepth = ColorDepth.Depth32Bit, .ImageSize = New Size(px, px)}
                            For i = 1 To n : il.Images.Add(New Bitmap(px, px)) : Next
                            Dim st = il.ImageStream
                            ' Mono's ImageListStreamer writes only what it read from a stream: fill in its size and images.
                            Dim fl = BindingFlags.NonPublic Or BindingFlags.Instance
                            GetType(ImageListStreamer).GetField("image_size", fl).SetValue(st, il.ImageSize)
                            GetType(ImageListStreamer).GetField("images", fl).SetValue(st, il.Images.Cast(Of Image).ToArray())
                            w.AddResource(key, st)
                    End Select
                Next
            End Using
        Next
    End Sub

    ''' <summary>An .ico file holding a blank 16x16 and a blank 32x32 image (32 bits a pixel, all transparent).</summary>
    Function BlankIcon() As Byte()
        Dim ms As New MemoryStream, b As New BinaryWriter(ms)
        b.Write(CShort(0)) : b.Write(CShort(1)) : b.Write(CShort(2))
        Dim offset = 6 + 2 * 16
        For Each px In {16, 32}
            Dim size = 40 + px * px * 4 + px * 4
            b.Write(CByte(px)) : b.Write(CByte(px)) : b.Write(CShort(0)) : b.Write(CShort(1)) : b.Write(CShort(32))
            b.Write(size) : b.Write(offset)
            offset += size
        Next
        For Each px In {16, 32}
            b.Write(40) : b.Write(px) : b.Write(px * 2) : b.Write(CShort(1)) : b.Write(CShort(32))
            b.Write(0) : b.Write(px * px * 4 + px * 4) : b.Write(0L) : b.Write(0L)
            b.Write(New Byte(px * px * 4 + px * 4 - 1) {})
        Next
        Return ms.ToArray()
    End Function
End Module
