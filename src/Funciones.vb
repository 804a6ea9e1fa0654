' Filters keystrokes for text boxes, selects a box's whole text, and appends timestamped entries
' to a monthly log file; each key filter returns True for keys to suppress.
Imports System.IO
Module Funciones
    ''' <summary>
    ''' Only digits 48–57 and Backspace return False and are kept; Enter returns True after moving
    ''' focus to Obj.
    ''' </summary>
    Function Numeros(ByVal Askis As Integer, ByVal Obj As Object) As Boolean
        Numeros = False
        If (Askis = 13) Then
            Numeros = True
            Obj.focus()
        End If
        ' Enter falls into the ElseIf branch, leaving the earlier True unchanged.
        If (Askis >= 48 And Askis < 58) Then
            'Solo  Puntero Numeros 
        ElseIf Askis = 8 Or Askis = 13 Then
            'solo Puntero botones Borrar 

        Else
            'Cualquier otra tecla ignoro 
            Numeros = True
        End If
    End Function
    ''' <summary>
    ''' Starts rejecting, then allows digits, both letter ranges, space, Backspace, period,
    ''' underscore, hyphen and @; Enter is checked last, so it is rejected and moves focus.
    ''' </summary>
    Function NumerosLetras(ByVal Askis As Integer, ByVal Obj As Object) As Boolean
        NumerosLetras = True
        If (Askis >= 48 And Askis <= 57) Then
            NumerosLetras = False
        End If
        If (Askis >= 65 And Askis <= 90) Then
            NumerosLetras = False
        End If
        If (Askis >= 97 And Askis <= 122) Then
            NumerosLetras = False
        End If
        If (Askis = 32) Then
            NumerosLetras = False
        End If
        If (Askis = 8) Then
            NumerosLetras = False
        End If
        If (Askis = 46) Then
            NumerosLetras = False
        End If
        If (Askis = 95) Then
            NumerosLetras = False
        End If
        If (Askis = 45) Then
            NumerosLetras = False
        End If
        If (Askis = 64) Then
            NumerosLetras = False
        End If
        If (Askis = 13) Then
            NumerosLetras = True
            Obj.focus()
        End If
    End Function
    Sub Enfoca(ByVal Txt As Object)
        Txt.SelectionStart = 0
        ' Len of an empty or Nothing text is 0, giving an empty selection.
        Txt.SelectionLength = Len(Txt.Text)
        Txt.Focus()
    End Sub
    Sub Escribir(ByVal Nombre As String, ByVal Opcion As String, ByVal Mnsg As String)
        Dim Ahora As Date = Now
        Dim FechaYHora As String = Format(Ahora, "dd/MM/yyyy HH:mm:ss")
        ' MMyyyy puts two-digit month before four-digit year, so each month gets its own file; the
        ' folder must already exist.
        If Not File.Exists("C:\Registros\File" & Format(Date.Today, "MMyyyy") & ".mds") Then
            Dim s As FileStream
            s = File.Create("C:\Registros\File" & Format(Date.Today, "MMyyyy") & ".mds")
            s.Close()
        End If
        Dim objWriter As StreamWriter
        objWriter = File.AppendText("C:\Registros\File" & Format(Date.Today, "MMyyyy") & ".mds")
        ' Tab-separated columns: timestamp, name, option, message; tabs inside values would shift
        ' columns.
        objWriter.WriteLine(FechaYHora & vbTab & Nombre & vbTab & Opcion & vbTab & Mnsg)
        objWriter.Close()
    End Sub

End Module
