Imports System.IO

''' <summary>
''' A plain ini file: [SECTION] lines, each followed by its KEY=VALUE lines. Section and key names
''' match in any case.
''' </summary>
Public Class IniFiles
    Private ReadOnly Dosya As String

    Public Sub New(dosyaAdi As String)
        Dosya = dosyaAdi
    End Sub

    Private Function Oku() As List(Of String)
        If Not File.Exists(Dosya) Then Return New List(Of String)
        Return File.ReadAllLines(Dosya).ToList()
    End Function

    ''' <summary>
    ''' Index of the key's line in the section, or -1. sonu gets the index of the line after the
    ''' section, or -1 when there is no such section.
    ''' </summary>
    Private Shared Function Bul(satirlar As List(Of String), bolum As String, anahtar As String, ByRef sonu As Integer) As Integer
        sonu = satirlar.FindIndex(Function(s) String.Equals(s.Trim(), "[" & bolum & "]", StringComparison.OrdinalIgnoreCase))
        If sonu < 0 Then Return -1
        sonu += 1
        Do While sonu < satirlar.Count AndAlso Not satirlar(sonu).Trim().StartsWith("[")
            If satirlar(sonu).Contains("=") AndAlso String.Equals(satirlar(sonu).Split("="c)(0).Trim(), anahtar, StringComparison.OrdinalIgnoreCase) Then Return sonu
            sonu += 1
        Loop
        Return -1
    End Function

    ''' <summary>
    ''' The key's value; varsayilan when the file, section or key is missing.
    ''' </summary>
    Public Function Getir(bolum As String, anahtar As String, varsayilan As String) As String
        Dim satirlar As List(Of String) = Oku()
        Dim i As Integer = Bul(satirlar, bolum, anahtar, Nothing)
        If i < 0 Then Return varsayilan
        Return satirlar(i).Substring(satirlar(i).IndexOf("="c) + 1).Trim()
    End Function

    ''' <summary>
    ''' Writes KEY=sayi in the section, adding the section or the key where missing.
    ''' </summary>
    Public Sub YazSayi(bolum As String, anahtar As String, sayi As Long)
        Dim satirlar As List(Of String) = Oku()
        Dim sonu As Integer
        Dim i As Integer = Bul(satirlar, bolum, anahtar, sonu)
        If i >= 0 Then
            satirlar(i) = anahtar & "=" & sayi
        ElseIf sonu < 0 Then
            satirlar.Add("[" & bolum & "]")
            satirlar.Add(anahtar & "=" & sayi)
        Else
            satirlar.Insert(sonu, anahtar & "=" & sayi)
        End If
        File.WriteAllLines(Dosya, satirlar)
    End Sub
End Class
