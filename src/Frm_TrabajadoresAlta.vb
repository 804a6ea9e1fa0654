' Enrolls a new worker: it collects personal data, a photo and one fingerprint template for each
' of ten fingers, then registers the worker through a stored procedure. Load picks the fingerprint
' reader, starts asynchronous capture into OnCaptured, and fills the employee-type and
' payment-type combos from lookup tables. Ten color-coded finger buttons form a sequence in which
' the selected button sets Indice. OnCaptured gathers four samples into PreEnrolar and builds an
' enrollment template with DPUruNet. It rejects a print that matches another finger of this worker
' or an active employee in AS_Empleados; otherwise it stores the print in Templates(Indice) and
' moves on to the next finger. Button13 validates every field and all ten slots, checks
' NS_Empleados for duplicate names and CURP, and then calls Id_Empleado and Agregar, while the
' reader stays shared through Globales.LectAct until the form is disposed.
Imports DPUruNet
Imports System.IO

Public Class Frm_TrabajadoresAlta
    ''' <summary>
    ''' Readers found at load time; only the last one enumerated is kept, in Globales.LectAct.
    ''' </summary>
    Dim Huelleros As ReaderCollection
    ''' <summary>
    ''' Feature sets extracted from each scan of the current finger; CreateEnrollmentFmd combines
    ''' them once four are in, and each finished attempt, whether accepted, refused or failed with
    ''' an error, clears the list.
    ''' </summary>
    Dim PreEnrolar As List(Of Fmd)
    ''' <summary>
    ''' Samples taken so far for the current finger; Label1 shows 4 minus this, so after the first
    ''' scan it reads 3.
    ''' </summary>
    Dim Contar As Int32
    ''' <summary>
    ''' Divided by 100000 this gives the match threshold used by both Identify calls: 2147483647 /
    ''' 100000 is 21474.83647, which VB rounds to 21475 when it is stored in an Integer.
    ''' </summary>
    Private Const DPFJ_PROBABILITY_ONE As Integer = &H7FFFFFFF
    ''' <summary>
    ''' Dim Templates(10) makes eleven slots, 0 to 10. Slots 0 to 9 hold the enrolled prints for
    ''' Btn_1 to Btn_10 in that order, and Nothing means not captured; both Identify calls search
    ''' the whole array.
    ''' </summary>
    Dim Templates(10) As Fmd
    ''' <summary>
    ''' Slot of Templates that the next completed enrollment goes to; -1 means no finger is
    ''' selected, and OnCaptured refuses scans then.
    ''' </summary>
    Dim Indice As Int32

    ''' <summary>
    ''' The Disposed handler is attached here rather than through Handles; it cancels capture and
    ''' disposes the shared reader.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler Me.Disposed, AddressOf Frm_TrabajadoresAlta_Disposed
    End Sub

    ''' <summary>
    ''' Only closes the form; the reader is released by the Disposed handler hooked in New once the
    ''' form is disposed.
    ''' </summary>
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Order matters here. The reader is opened first so scans can arrive, and the combos are
    ''' filled before Limpiar_Campos, because Limpiar_Campos sets ComboBox1.SelectedIndex = 0, an
    ''' index that exists only after the blank entry is added.
    ''' </summary>
    Private Sub Frm_TrabajadoresAlta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InicializaDedos()
        ' OnCaptured moves each capture onto the UI thread before it writes to controls. With this
        ' check off, WinForms does not throw when a control is written from another thread.
        CheckForIllegalCrossThreadCalls = False

        ' A fresh sample list and counter for the first finger.
        PreEnrolar = New List(Of Fmd)()
        Contar = 0
        Label19.Text = ""
        ' Every connected reader is enumerated, and each pass overwrites Globales.Lector and
        ' LectAct, so with two readers the last one listed is used. With none, the loop assigns
        ' nothing and the check below sees whatever LectAct already held.
        Huelleros = DPUruNet.ReaderCollection.GetReaders
        For Each I As DPUruNet.Reader In Huelleros
            Globales.Lector = I.Description.Name
            Globales.LectAct = I
        Next
        ' Without a reader the data fields still work but no print can be captured, so Button13
        ' will stop on the missing fingers.
        If Globales.LectAct Is Nothing Then
            MsgBox("No se encontro el lector de huellas", MsgBoxStyle.Information, Letrero)
        Else
            ' The reader is opened at cooperative priority before capture starts;
            ' StartCaptureAsync in Globales is given OnCaptured as the callback for each scan.
            Globales.LectAct.Open(DPUruNet.Constants.CapturePriority.DP_PRIORITY_COOPERATIVE)
            Globales.StartCaptureAsync(AddressOf Me.OnCaptured)
        End If
        ' Indice is forced to -1 after InicializaDedos. Limpiar_Campos below runs InicializaDedos
        ' again, and its Btn_1.PerformClick goes through Btn_1_Click, the path that sets Indice to
        ' 0.
        Indice = -1
        ' ComboBox1 shows the descriptions and ComboBox2 holds the matching TE_Id at the same
        ' index; both start with a blank entry, so index 0 means no type has been chosen.
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        ComboBox1.Items.Add("")
        ComboBox2.Items.Add("")
        CnAcc.Open()
        CmdAcc.Connection = CnAcc
        ' Only employee types with TE_Status=1 are listed.
        CmdAcc.CommandText = "SELECT TE_Id,TE_Descripcion,TE_Status,TE_Come,TE_TiempoComida,TE_HorasxTrabajar FROM AS_TipoEmpleado WHERE TE_Status=1"
        DrAcc = CmdAcc.ExecuteReader()
        While DrAcc.Read
            ComboBox1.Items.Add(DrAcc.Item(1).ToString)
            ComboBox2.Items.Add(DrAcc.Item(0).ToString)
        End While
        CmdAcc.Connection.Close()
        CnAcc.Close()

        ' Clears the fields and the ten slots and resets the finger buttons; it has to follow the
        ' ComboBox1 fill because it selects index 0.
        Limpiar_Campos()
        CnAcc.Open()
        CmdAcc.Connection = CnAcc
        ' C1 shows the payment-type descriptions and C2 holds the TP_Id at the same index, with no
        ' blank entry, so C1's handler can mirror the index directly.
        CmdAcc.CommandText = "SELECT TP_Id,TP_Descripcion FROM NS_TipoPago WHERE TP_Status=1;"
        DrAcc = CmdAcc.ExecuteReader()
        While DrAcc.Read
            C1.Items.Add(DrAcc.Item("TP_Descripcion").ToString)
            C2.Items.Add(DrAcc.Item("TP_Id").ToString)
        End While
        CmdAcc.Connection.Close()
        CnAcc.Close()
    End Sub

    Private Sub Btn_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_1.Click
        ' Indice changes only when a White finger becomes the selected one, so the next capture
        ' goes to the finger shown selected, also after a Green one's deletion is declined.
        ' Button colors carry the state. White means not captured, BlueViolet means selected for
        ' the next scan, and Green means captured. Only a White button becomes the selected one; a
        ' Green one offers to delete its print.
        If Btn_1.BackColor = Color.White Then
            ' Slot 0 of Templates, the left little finger, first in the sequence.
            Indice = 0
            ' Whichever other button was selected goes back to White; Green buttons keep their
            ' color, so captured fingers stay marked.
            If Btn_2.BackColor = Color.BlueViolet Then
                Btn_2.BackColor = Color.White
            End If
            If Btn_3.BackColor = Color.BlueViolet Then
                Btn_3.BackColor = Color.White
            End If
            If Btn_4.BackColor = Color.BlueViolet Then
                Btn_4.BackColor = Color.White
            End If
            If Btn_5.BackColor = Color.BlueViolet Then
                Btn_5.BackColor = Color.White
            End If
            If Btn_6.BackColor = Color.BlueViolet Then
                Btn_6.BackColor = Color.White
            End If
            If Btn_7.BackColor = Color.BlueViolet Then
                Btn_7.BackColor = Color.White
            End If
            If Btn_8.BackColor = Color.BlueViolet Then
                Btn_8.BackColor = Color.White
            End If
            If Btn_9.BackColor = Color.BlueViolet Then
                Btn_9.BackColor = Color.White
            End If
            If Btn_10.BackColor = Color.BlueViolet Then
                Btn_10.BackColor = Color.White
            End If

            Btn_1.BackColor = Color.BlueViolet
            Label19.Text = "ESCANEE SU DEDO MEÑIQUE IZQUIERDO"
            ' Label1 counts the samples still needed; 4 matches OnCaptured, which enrolls once
            ' Contar reaches 4.
            Label1.Text = 4
            Label20.Text = "VECES MAS"

        Else
            If Btn_1.BackColor = Color.Green Then
                Dim Pws As String
                Pws = MsgBox("¿DESEA ELIMINAR LA HUELLA DEL DEDO MEÑIQUE IZQUIERDO?", MsgBoxStyle.YesNo, Letrero)
                If Pws = vbYes Then
                    ' Only the template is dropped and the button turns White; no button is
                    ' disabled, so fingers after this one stay selectable and this one can be
                    ' chosen again with a new click.
                    Templates(0) = Nothing
                    Btn_1.BackColor = Color.White
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same scheme as Btn_1_Click for the left ring finger in Templates slot 1; this button becomes
    ''' clickable only when OnCaptured enables it after slot 0 is accepted.
    ''' </summary>
    Private Sub Btn_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_2.Click
        If Btn_2.BackColor = Color.White Then
            Indice = 1
            If Btn_1.BackColor = Color.BlueViolet Then
                Btn_1.BackColor = Color.White
            End If
            If Btn_3.BackColor = Color.BlueViolet Then
                Btn_3.BackColor = Color.White
            End If
            If Btn_4.BackColor = Color.BlueViolet Then
                Btn_4.BackColor = Color.White
            End If
            If Btn_5.BackColor = Color.BlueViolet Then
                Btn_5.BackColor = Color.White
            End If
            If Btn_6.BackColor = Color.BlueViolet Then
                Btn_6.BackColor = Color.White
            End If
            If Btn_7.BackColor = Color.BlueViolet Then
                Btn_7.BackColor = Color.White
            End If
            If Btn_8.BackColor = Color.BlueViolet Then
                Btn_8.BackColor = Color.White
            End If
            If Btn_9.BackColor = Color.BlueViolet Then
                Btn_9.BackColor = Color.White
            End If
            If Btn_10.BackColor = Color.BlueViolet Then
                Btn_10.BackColor = Color.White
            End If

            Btn_2.BackColor = Color.BlueViolet
            Label19.Text = "ESCANEE SU DEDO ANULAR IZQUIERDO"
            Label1.Text = 4
            Label20.Text = "VECES MAS"


        Else
            If Btn_2.BackColor = Color.Green Then
                Dim Pws As String
                Pws = MsgBox("¿DESEA ELIMINAR LA HUELLA DEL DEDO ANULAR IZQUIERDO?", MsgBoxStyle.YesNo, Letrero)
                If Pws = vbYes Then
                    ' An emptied slot makes Button13 refuse to save until this finger is captured
                    ' again.
                    Templates(1) = Nothing
                    Btn_2.BackColor = Color.White
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same scheme for the left middle finger in slot 2, enabled by OnCaptured once slot 1 is
    ''' accepted.
    ''' </summary>
    Private Sub Btn_3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_3.Click
        If Btn_3.BackColor = Color.White Then
            Indice = 2
            If Btn_1.BackColor = Color.BlueViolet Then
                Btn_1.BackColor = Color.White
            End If
            If Btn_2.BackColor = Color.BlueViolet Then
                Btn_2.BackColor = Color.White
            End If
            If Btn_4.BackColor = Color.BlueViolet Then
                Btn_4.BackColor = Color.White
            End If
            If Btn_5.BackColor = Color.BlueViolet Then
                Btn_5.BackColor = Color.White
            End If
            If Btn_6.BackColor = Color.BlueViolet Then
                Btn_6.BackColor = Color.White
            End If
            If Btn_7.BackColor = Color.BlueViolet Then
                Btn_7.BackColor = Color.White
            End If
            If Btn_8.BackColor = Color.BlueViolet Then
                Btn_8.BackColor = Color.White
            End If
            If Btn_9.BackColor = Color.BlueViolet Then
                Btn_9.BackColor = Color.White
            End If
            If Btn_10.BackColor = Color.BlueViolet Then
                Btn_10.BackColor = Color.White
            End If
            Btn_3.BackColor = Color.BlueViolet
            Label19.Text = "ESCANEE SU DEDO MEDIO IZQUIERDO"
            Label1.Text = 4
            Label20.Text = "VECES MAS"


        Else
            If Btn_3.BackColor = Color.Green Then
                Dim Pws As String
                Pws = MsgBox("¿DESEA ELIMINAR LA HUELLA DEL DEDO MEDIO IZQUIERDO?", MsgBoxStyle.YesNo, Letrero)
                If Pws = vbYes Then
                    Templates(2) = Nothing
                    Btn_3.BackColor = Color.White
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same scheme for the left index finger in slot 3, enabled once slot 2 is accepted.
    ''' </summary>
    Private Sub Btn_4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_4.Click
        If Btn_4.BackColor = Color.White Then
            Indice = 3
            If Btn_1.BackColor = Color.BlueViolet Then
                Btn_1.BackColor = Color.White
            End If
            If Btn_2.BackColor = Color.BlueViolet Then
                Btn_2.BackColor = Color.White
            End If
            If Btn_3.BackColor = Color.BlueViolet Then
                Btn_3.BackColor = Color.White
            End If
            If Btn_4.BackColor = Color.BlueViolet Then
                Btn_4.BackColor = Color.White
            End If
            If Btn_5.BackColor = Color.BlueViolet Then
                Btn_5.BackColor = Color.White
            End If
            If Btn_6.BackColor = Color.BlueViolet Then
                Btn_6.BackColor = Color.White
            End If
            If Btn_7.BackColor = Color.BlueViolet Then
                Btn_7.BackColor = Color.White
            End If
            If Btn_8.BackColor = Color.BlueViolet Then
                Btn_8.BackColor = Color.White
            End If
            If Btn_9.BackColor = Color.BlueViolet Then
                Btn_9.BackColor = Color.White
            End If
            If Btn_10.BackColor = Color.BlueViolet Then
                Btn_10.BackColor = Color.White
            End If
            Btn_4.BackColor = Color.BlueViolet
            Label19.Text = "ESCANEE SU DEDO INDICE IZQUIERDO"
            Label1.Text = 4
            Label20.Text = "VECES MAS"


        Else
            If Btn_4.BackColor = Color.Green Then
                Dim Pws As String
                Pws = MsgBox("¿DESEA ELIMINAR LA HUELLA DEL DEDO INDICE IZQUIERDO?", MsgBoxStyle.YesNo, Letrero)
                If Pws = vbYes Then
                    Templates(3) = Nothing
                    Btn_4.BackColor = Color.White
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same scheme for the left thumb in slot 4, enabled once slot 3 is accepted.
    ''' </summary>
    Private Sub Btn_5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_5.Click
        If Btn_5.BackColor = Color.White Then
            Indice = 4
            If Btn_1.BackColor = Color.BlueViolet Then
                Btn_1.BackColor = Color.White
            End If
            If Btn_2.BackColor = Color.BlueViolet Then
                Btn_2.BackColor = Color.White
            End If
            If Btn_3.BackColor = Color.BlueViolet Then
                Btn_3.BackColor = Color.White
            End If
            If Btn_4.BackColor = Color.BlueViolet Then
                Btn_4.BackColor = Color.White
            End If
            If Btn_5.BackColor = Color.BlueViolet Then
                Btn_5.BackColor = Color.White
            End If
            If Btn_6.BackColor = Color.BlueViolet Then
                Btn_6.BackColor = Color.White
            End If
            If Btn_7.BackColor = Color.BlueViolet Then
                Btn_7.BackColor = Color.White
            End If
            If Btn_8.BackColor = Color.BlueViolet Then
                Btn_8.BackColor = Color.White
            End If
            If Btn_9.BackColor = Color.BlueViolet Then
                Btn_9.BackColor = Color.White
            End If
            If Btn_10.BackColor = Color.BlueViolet Then
                Btn_10.BackColor = Color.White
            End If
            Btn_5.BackColor = Color.BlueViolet
            Label19.Text = "ESCANEE SU DEDO PULGAR IZQUIERDO"
            Label1.Text = 4
            Label20.Text = "VECES MAS"


        Else
            If Btn_5.BackColor = Color.Green Then
                Dim Pws As String
                Pws = MsgBox("¿DESEA ELIMINAR LA HUELLA DEL DEDO PULGAR IZQUIERDO?", MsgBoxStyle.YesNo, Letrero)
                If Pws = vbYes Then
                    Templates(4) = Nothing
                    Btn_5.BackColor = Color.White
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Same scheme for the right thumb in slot 5, enabled once the left thumb in slot 4 is
    ''' accepted.
    ''' </summary>
    Private Sub Btn_6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_6.Click
        If Btn_6.BackColor = Color.White Then
            Indice = 5
            If Btn_1.BackColor = Color.BlueViolet Then
                Btn_1.BackColor = Color.White
            End If
            If Btn_2.BackColor = Color.BlueViolet Then
                Btn_2.BackColor = Color.White
            End If
            If Btn_3.BackColor = Color.BlueViolet Then
                Btn_3.BackColor = Color.White
            End If
            If Btn_4.BackColor = Color.BlueViolet Then
                Btn_4.BackColor = Color.White
            End If
            If Btn_5.BackColor = Color.BlueViolet Then
                Btn_5.BackColor = Color.White
            End If
            If Btn_6.BackColor = Color.BlueViolet Then
                Btn_6.BackColor = Color.White
            End If
            If Btn_7.BackColor = Color.BlueViolet Then
                Btn_7.BackColor = Color.White
            End If
            If Btn_8.BackColor = Color.BlueViolet Then
                Btn_8.BackColor = Color.White
            End If
            If Btn_9.BackColor = Color.BlueViolet Then
                Btn_9.BackColor = Color.White
            End If
            If Btn_10.BackColor = Color.BlueViolet Then
                Btn_10.BackColor = Color.White
            End If

            Btn_6.BackColor = Color.BlueViolet
            Label19.Text = "ESCANEE SU DEDO PULGAR DERECHO"
            Label1.Text = 4
            Label20.Text = "VECES MAS"


        Else
            If Btn_6.BackColor = Color.Green Then
                Dim Pws As String
                Pws = MsgBox("¿DESEA ELIMINAR LA HUELLA DEL DEDO PULGAR DERECHO?", MsgBoxStyle.YesNo, Letrero)
                If Pws = vbYes Then
                    Templates(5) = Nothing
                    Btn_6.BackColor = Color.White
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same scheme for the right index finger in slot 6, enabled once slot 5 is accepted.
    ''' </summary>
    Private Sub Btn_7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_7.Click
        If Btn_7.BackColor = Color.White Then
            Indice = 6
            If Btn_1.BackColor = Color.BlueViolet Then
                Btn_1.BackColor = Color.White
            End If
            If Btn_2.BackColor = Color.BlueViolet Then
                Btn_2.BackColor = Color.White
            End If
            If Btn_3.BackColor = Color.BlueViolet Then
                Btn_3.BackColor = Color.White
            End If
            If Btn_4.BackColor = Color.BlueViolet Then
                Btn_4.BackColor = Color.White
            End If
            If Btn_5.BackColor = Color.BlueViolet Then
                Btn_5.BackColor = Color.White
            End If
            If Btn_6.BackColor = Color.BlueViolet Then
                Btn_6.BackColor = Color.White
            End If
            If Btn_7.BackColor = Color.BlueViolet Then
                Btn_7.BackColor = Color.White
            End If
            If Btn_8.BackColor = Color.BlueViolet Then
                Btn_8.BackColor = Color.White
            End If
            If Btn_9.BackColor = Color.BlueViolet Then
                Btn_9.BackColor = Color.White
            End If
            If Btn_10.BackColor = Color.BlueViolet Then
                Btn_10.BackColor = Color.White
            End If
            Btn_7.BackColor = Color.BlueViolet
            Label19.Text = "ESCANEE SU DEDO INDICE DERECHO"
            Label1.Text = 4
            Label20.Text = "VECES MAS"


        Else
            If Btn_7.BackColor = Color.Green Then
                Dim Pws As String
                Pws = MsgBox("¿DESEA ELIMINAR LA HUELLA DEL DEDO INDICE DERECHO?", MsgBoxStyle.YesNo, Letrero)
                If Pws = vbYes Then
                    Templates(6) = Nothing
                    Btn_7.BackColor = Color.White
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same scheme for the right middle finger in slot 7, enabled once slot 6 is accepted.
    ''' </summary>
    Private Sub Btn_8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_8.Click
        If Btn_8.BackColor = Color.White Then
            Indice = 7
            If Btn_1.BackColor = Color.BlueViolet Then
                Btn_1.BackColor = Color.White
            End If
            If Btn_2.BackColor = Color.BlueViolet Then
                Btn_2.BackColor = Color.White
            End If
            If Btn_3.BackColor = Color.BlueViolet Then
                Btn_3.BackColor = Color.White
            End If
            If Btn_4.BackColor = Color.BlueViolet Then
                Btn_4.BackColor = Color.White
            End If
            If Btn_5.BackColor = Color.BlueViolet Then
                Btn_5.BackColor = Color.White
            End If
            If Btn_6.BackColor = Color.BlueViolet Then
                Btn_6.BackColor = Color.White
            End If
            If Btn_7.BackColor = Color.BlueViolet Then
                Btn_7.BackColor = Color.White
            End If
            If Btn_8.BackColor = Color.BlueViolet Then
                Btn_8.BackColor = Color.White
            End If
            If Btn_9.BackColor = Color.BlueViolet Then
                Btn_9.BackColor = Color.White
            End If
            If Btn_10.BackColor = Color.BlueViolet Then
                Btn_10.BackColor = Color.White
            End If
            Btn_8.BackColor = Color.BlueViolet
            Label19.Text = "ESCANEE SU DEDO MEDIO DERECHO"
            Label1.Text = 4
            Label20.Text = "VECES MAS"


        Else
            If Btn_8.BackColor = Color.Green Then
                Dim Pws As String
                Pws = MsgBox("¿DESEA ELIMINAR LA HUELLA DEL DEDO MEDIO DERECHO?", MsgBoxStyle.YesNo, Letrero)
                If Pws = vbYes Then
                    Templates(7) = Nothing
                    Btn_8.BackColor = Color.White
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Same scheme for the right ring finger in slot 8, enabled once slot 7 is accepted.
    ''' </summary>
    Private Sub Btn_9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_9.Click
        If Btn_9.BackColor = Color.White Then
            Indice = 8
            If Btn_1.BackColor = Color.BlueViolet Then
                Btn_1.BackColor = Color.White
            End If
            If Btn_2.BackColor = Color.BlueViolet Then
                Btn_2.BackColor = Color.White
            End If
            If Btn_3.BackColor = Color.BlueViolet Then
                Btn_3.BackColor = Color.White
            End If
            If Btn_4.BackColor = Color.BlueViolet Then
                Btn_4.BackColor = Color.White
            End If
            If Btn_5.BackColor = Color.BlueViolet Then
                Btn_5.BackColor = Color.White
            End If
            If Btn_6.BackColor = Color.BlueViolet Then
                Btn_6.BackColor = Color.White
            End If
            If Btn_7.BackColor = Color.BlueViolet Then
                Btn_7.BackColor = Color.White
            End If
            If Btn_8.BackColor = Color.BlueViolet Then
                Btn_8.BackColor = Color.White
            End If
            If Btn_9.BackColor = Color.BlueViolet Then
                Btn_9.BackColor = Color.White
            End If
            If Btn_10.BackColor = Color.BlueViolet Then
                Btn_10.BackColor = Color.White
            End If
            Btn_9.BackColor = Color.BlueViolet
            Label19.Text = "ESCANEE SU DEDO ANULAR DERECHO"
            Label1.Text = 4
            Label20.Text = "VECES MAS"


        Else
            If Btn_9.BackColor = Color.Green Then
                Dim Pws As String
                Pws = MsgBox("¿DESEA ELIMINAR LA HUELLA DEL DEDO ANULAR DERECHO?", MsgBoxStyle.YesNo, Letrero)
                If Pws = vbYes Then
                    Templates(8) = Nothing
                    Btn_9.BackColor = Color.White
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Same scheme for the right little finger in slot 9, the last in the chain; OnCaptured enables
    ''' no button after it.
    ''' </summary>
    Private Sub Btn_10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_10.Click
        If Btn_10.BackColor = Color.White Then
            Indice = 9
            If Btn_1.BackColor = Color.BlueViolet Then
                Btn_1.BackColor = Color.White
            End If
            If Btn_2.BackColor = Color.BlueViolet Then
                Btn_2.BackColor = Color.White
            End If
            If Btn_3.BackColor = Color.BlueViolet Then
                Btn_3.BackColor = Color.White
            End If
            If Btn_4.BackColor = Color.BlueViolet Then
                Btn_4.BackColor = Color.White
            End If
            If Btn_5.BackColor = Color.BlueViolet Then
                Btn_5.BackColor = Color.White
            End If
            If Btn_6.BackColor = Color.BlueViolet Then
                Btn_6.BackColor = Color.White
            End If
            If Btn_7.BackColor = Color.BlueViolet Then
                Btn_7.BackColor = Color.White
            End If
            If Btn_8.BackColor = Color.BlueViolet Then
                Btn_8.BackColor = Color.White
            End If
            If Btn_9.BackColor = Color.BlueViolet Then
                Btn_9.BackColor = Color.White
            End If
            If Btn_10.BackColor = Color.BlueViolet Then
                Btn_10.BackColor = Color.White
            End If
            Btn_10.BackColor = Color.BlueViolet
            Label19.Text = "ESCANEE SU DEDO MEÑIQUE DERECHO"
            Label1.Text = 4
            Label20.Text = "VECES MAS"


        Else
            If Btn_10.BackColor = Color.Green Then
                Dim Pws As String
                Pws = MsgBox("¿DESEA ELIMINAR LA HUELLA DEL DEDO MEÑIQUE DERECHO?", MsgBoxStyle.YesNo, Letrero)
                If Pws = vbYes Then
                    Templates(9) = Nothing
                    Btn_10.BackColor = Color.White
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Mirrors the selection so that ComboBox2.Text is the TE_Id of the chosen description;
    ''' Id_Empleado sends ComboBox2.Text as both TipoEmpleado and TipoEmple.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ComboBox2.SelectedIndex = ComboBox1.SelectedIndex
    End Sub
    ''' <summary>
    ''' Resets the form for the next worker: the name fields, the employee type back to the blank
    ''' entry, the finger buttons back to their first state, slots 0 to 9 and both pictures.
    ''' TextBox4 is set to 0 rather than empty, so its check in Button13 passes unless the user
    ''' clears it.
    ''' </summary>
    Private Sub Limpiar_Campos()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = "0"
        Label19.Text = ""
        ' Needs ComboBox1 to hold at least one item; Load adds the blank entry first.
        ComboBox1.SelectedIndex = 0
        ' Also selects the first finger again through Btn_1.PerformClick.
        InicializaDedos()
        Templates(0) = Nothing
        Templates(1) = Nothing
        Templates(2) = Nothing
        Templates(3) = Nothing
        Templates(4) = Nothing
        Templates(5) = Nothing
        Templates(6) = Nothing
        Templates(7) = Nothing
        Templates(8) = Nothing
        Templates(9) = Nothing
        ' PictureBox1 shows the last scan and PictureBox2 the worker's photo; clearing PictureBox2
        ' makes Button13 ask for a photo again.
        PictureBox1.Image = Nothing
        PictureBox2.Image = Nothing
    End Sub
    ''' <summary>
    ''' Puts the finger sequence back at its start, with all buttons White and only Btn_1 enabled.
    ''' Btn_1 is enabled before PerformClick because PerformClick does nothing on a disabled button,
    ''' and its click selects slot 0 and prompts for the left little finger. The other buttons are
    ''' disabled afterwards, and OnCaptured unlocks them one at a time.
    ''' </summary>
    Private Sub InicializaDedos()
        Btn_1.BackColor = Color.White
        Btn_2.BackColor = Color.White
        Btn_3.BackColor = Color.White
        Btn_4.BackColor = Color.White
        Btn_5.BackColor = Color.White
        Btn_6.BackColor = Color.White
        Btn_7.BackColor = Color.White
        Btn_8.BackColor = Color.White
        Btn_9.BackColor = Color.White
        Btn_10.BackColor = Color.White
        Btn_1.Enabled = True
        Btn_1.PerformClick()
        Btn_2.Enabled = False
        Btn_3.Enabled = False
        Btn_4.Enabled = False
        Btn_5.Enabled = False
        Btn_6.Enabled = False
        Btn_7.Enabled = False
        Btn_8.Enabled = False
        Btn_9.Enabled = False
        Btn_10.Enabled = False

    End Sub

    ''' <summary>
    ''' Returns False only when the result code is success, Data is Nothing and the quality is
    ''' DP_QUALITY_CANCELED. Every other problem throws; OnCaptured's Catch then shows the message
    ''' and starts the finger's samples over.
    ''' </summary>
    Public Function CheckCaptureResult(ByVal captureResult As CaptureResult) As Boolean
        ' Or evaluates both sides, and the inner checks sort out the case. A failure code throws
        ' that code. Success with no data throws the quality, unless the quality is
        ' DP_QUALITY_CANCELED, which returns False so OnCaptured ignores the event without a
        ' message.
        If captureResult.Data Is Nothing Or captureResult.ResultCode <> Constants.ResultCode.DP_SUCCESS Then
            If captureResult.ResultCode <> Constants.ResultCode.DP_SUCCESS Then
                Throw New Exception(captureResult.ResultCode.ToString())
            End If

            If (captureResult.Quality <> Constants.CaptureQuality.DP_QUALITY_CANCELED) Then
                Throw New Exception("Quality - " + captureResult.Quality.ToString())
            End If

            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Capture callback handed to Globales.StartCaptureAsync in Load. The reader calls it on its
    ''' own thread, so it first hands the capture to the UI thread; there it writes to labels,
    ''' buttons and PictureBox1, and it moves the enrollment to the next finger.
    ''' </summary>
    Public Sub OnCaptured(ByVal captureResult As CaptureResult)
        ' Invoke is synchronous, so the reader's thread waits until this whole handler, any MsgBox
        ' included, finishes on the UI thread; the re-entered call sees InvokeRequired as False
        ' and carries on below.
        If InvokeRequired Then
            Invoke(New Reader.CaptureCallback(AddressOf OnCaptured), captureResult)
            Exit Sub
        End If
        ' Checked before any sample is counted, so a scan made with no finger selected leaves
        ' Contar and PreEnrolar unchanged.
        If Indice = -1 Then
            MsgBox("Primero seleccione el dedo que desea capturar")
            Exit Sub
        End If
        Try
            ' Verify capture result before continuing
            If CheckCaptureResult(captureResult) = False Then
                Exit Sub
            End If

            ' Contar counts samples for the finger being enrolled. It goes back to 0 after a
            ' completed enrollment, the failure handled below or an error caught at the end.
            Contar = Contar + 1

            ' Extract feature set from fingerprint
            Dim resultsExtrac As DataResult(Of Fmd) = FeatureExtraction.CreateFmdFromFid(captureResult.Data, Constants.Formats.Fmd.ANSI)
            ' ANSI is used here and again for the enrollment template, so CreateEnrollmentFmd gets
            ' samples in the format it is asked to build. A failed extraction throws after Contar
            ' has already been incremented, and the Catch sets it back to 0.
            If (resultsExtrac.ResultCode <> Constants.ResultCode.DP_SUCCESS) Then
                ' Display errors
                Throw New Exception(resultsExtrac.ResultCode.ToString())
            End If

            ' Display fingerprint image
            For Each fiv As Fid.Fiv In captureResult.Data.Views
                ' With more than one view, each replaces the one before, so PictureBox1 ends on
                ' the last view.
                PictureBox1.Image = Globales.CreateBitmap(fiv.RawImage, fiv.Width, fiv.Height)
            Next
            ' A sample is kept only after its extraction succeeded.
            PreEnrolar.Add(resultsExtrac.Data)


            ' The countdown runs 1 → 3, 2 → 2, 3 → 1 and 4 → 0.
            Label1.Text = 4 - Contar
            Label20.Text = "VECES MAS"

            ' Using >= keeps enrollment retrying on later scans. If CreateEnrollmentFmd returns a
            ' code other than success or NOT_SAME_FINGER, Contar and PreEnrolar are kept, so the
            ' fifth scan adds a fifth sample and the attempt is repeated with all of them; Label1
            ' then shows 4 - 5 = -1.
            If Contar >= 4 Then

                ' Builds one template from all the samples in PreEnrolar.
                Dim resultsEnroll As DataResult(Of Fmd) = DPUruNet.Enrollment.CreateEnrollmentFmd(Constants.Formats.Fmd.ANSI, PreEnrolar)
                If resultsEnroll.ResultCode <> Constants.ResultCode.DP_SUCCESS Then
                    Console.WriteLine("no funciona")
                Else
                    PreEnrolar.Add(resultsExtrac.Data)

                End If

                If resultsEnroll.ResultCode = Constants.ResultCode.DP_SUCCESS Then
                    Dim template As Fmd = resultsEnroll.Data
                    ' Validar_Existente uses the same threshold, so both duplicate checks judge
                    ' matches the same way.
                    Dim score As Integer = DPFJ_PROBABILITY_ONE / 100000
                    ' Set to 1 as soon as any slot holds a print; Identify runs only then.
                    Dim huella_enc As Integer = 0
                    For h = 0 To 10
                        If Templates(h) Is Nothing Then
                        Else
                            huella_enc = 1
                            Exit For
                        End If
                    Next
                    ' -1 stands for no comparison made. The test Label18.Text > 0 converts the
                    ' text back to a number, so both -1 and 0 let the print through.
                    Label18.Text = "-1"
                    ' Reset here so every path below starts the next finger, or a retry, at 4
                    ' samples.
                    Contar = 0
                    If huella_enc = 1 Then
                        ' Runs before the new template enters Templates(Indice); otherwise the
                        ' print would find itself and every finger would be refused. Up to 2
                        ' candidates come back, and Label18 stores their count, so one earlier
                        ' finger matching gives "1".
                        Dim id1 As DPUruNet.IdentifyResult = DPUruNet.Comparison.Identify(template, 0, Templates, score, 2)
                        Label18.Text = id1.Indexes.Length.ToString()
                    End If
                    ' Stored before Validar_Existente because that function searches the Templates
                    ' array; without this line the new print would not be compared with the
                    ' employees on file.
                    Templates(Indice) = resultsEnroll.Data

                    ' On a match Validar_Existente has already named the print's owner and reset
                    ' Label1 to 4; the finger stays selected, so the next scan starts it over.
                    If Validar_Existente(Indice) = 1 Then
                        Templates(Indice) = Nothing
                        PreEnrolar.Clear()
                        Exit Sub
                    End If

                    ' A count above 0 means the new print matched a finger already captured for
                    ' this worker; the slot is emptied and the same button stays selected for
                    ' another try.
                    If Label18.Text > 0 Then
                        Templates(Indice) = Nothing
                        Label20.Text = ""
                        Label1.Text = "La huella ingresada ya esta registrada en otro dedo,verifique"
                    Else
                        ' The finger turns Green, and the next button is enabled and clicked,
                        ' which moves Indice to the next slot and resets the prompt to 4 samples.
                        Templates(Indice) = resultsEnroll.Data
                        Label1.Text = "Huella registrada correctamente"
                        If Indice = 0 Then
                            Btn_1.BackColor = Color.Green
                            Btn_2.Enabled = True
                            Btn_2.PerformClick()
                        Else
                            If Indice = 1 Then
                                Btn_2.BackColor = Color.Green
                                Btn_3.Enabled = True
                                Btn_3.PerformClick()
                            Else
                                If Indice = 2 Then
                                    Btn_3.BackColor = Color.Green
                                    Btn_4.Enabled = True
                                    Btn_4.PerformClick()
                                Else
                                    If Indice = 3 Then
                                        Btn_4.BackColor = Color.Green
                                        Btn_5.Enabled = True
                                        Btn_5.PerformClick()
                                    Else
                                        If Indice = 4 Then
                                            Btn_5.BackColor = Color.Green
                                            Btn_6.Enabled = True
                                            Btn_6.PerformClick()
                                        Else
                                            If Indice = 5 Then
                                                Btn_6.BackColor = Color.Green
                                                Btn_7.Enabled = True
                                                Btn_7.PerformClick()
                                            Else
                                                If Indice = 6 Then
                                                    Btn_7.BackColor = Color.Green
                                                    Btn_8.Enabled = True
                                                    Btn_8.PerformClick()
                                                Else
                                                    If Indice = 7 Then
                                                        Btn_8.BackColor = Color.Green
                                                        Btn_9.Enabled = True
                                                        Btn_9.PerformClick()
                                                    Else
                                                        If Indice = 8 Then
                                                            Btn_9.BackColor = Color.Green
                                                            Btn_10.Enabled = True
                                                            Btn_10.PerformClick()
                                                        Else
                                                            ' The tenth finger has no successor, so Indice stays
                                                            ' 9.
                                                            If Indice = 9 Then
                                                                Btn_10.BackColor = Color.Green
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If

                    End If
                    ' The samples are dropped whether the template was accepted or refused, since
                    ' Contar was already reset above.
                    PreEnrolar.Clear()
                    Exit Sub
                Else

                    ' The samples did not all come from one finger, so all of them are discarded
                    ' and the finger starts over at 4.
                    If resultsEnroll.ResultCode = Constants.ResultCode.DP_ENROLLMENT_NOT_SAME_FINGER Then
                        Label20.Text = ""
                        Label1.Text = "El enrollamiento fallo, intenta nuevamente"
                        Contar = 0
                        PreEnrolar.Clear()
                        Exit Sub
                    End If

                End If
            End If

        Catch ex As Exception
            ' Display error in case of exception

            MsgBox(ex.Message.ToString)
            ' Any thrown error, including those from CheckCaptureResult, restarts the current
            ' finger's samples.
            PreEnrolar.Clear()
            Contar = 0
        End Try
    End Sub
    ''' <summary>
    ''' Stops the running capture and only then disposes the reader, so no capture is left running
    ''' on a disposed handle. CurrentReader is set to Nothing at the end, which also clears
    ''' Globales.LectAct.
    ''' </summary>
    Public Sub CancelCaptureAndCloseReader(ByVal OnCaptured As Reader.CaptureCallback)
        If Not Globales.LectAct Is Nothing Then
            CurrentReader.CancelCapture()

            ' Dispose of reader handle and unhook reader events.
            CurrentReader.Dispose()

            ' CurrentReader writes through to Globales.LectAct, so other code that checks it for
            ' Nothing sees that the reader is gone.
            CurrentReader = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Hooked in New; runs when the form is disposed and releases the reader.
    ''' </summary>
    Private Sub Frm_TrabajadoresAlta_Disposed(ByVal sender As Object, ByVal e As System.EventArgs)
        CancelCaptureAndCloseReader(AddressOf OnCaptured)
    End Sub

    ''' <summary>
    ''' Stops the capture but leaves the reader open, unlike CancelCaptureAndCloseReader.
    ''' </summary>
    Public Sub CancelarCaptura(ByVal OnCaptured As Reader.CaptureCallback)
        If Not Globales.LectAct Is Nothing Then
            CurrentReader.CancelCapture()
        End If
    End Sub
    ''' <summary>
    ''' Wrapper over Globales.LectAct, so reading or setting it works on the shared reader field
    ''' itself.
    ''' </summary>
    Public Property CurrentReader() As Reader
        Get
            Return Globales.LectAct
        End Get
        Set(ByVal value As Reader)
            Globales.LectAct = value
        End Set
    End Property

    ''' <summary>
    ''' Choosing a JPG shows it in PictureBox2, while cancelling the dialog removes the current
    ''' photo, so Button13 will ask for one again.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        Dim FileOpen As OpenFileDialog = New OpenFileDialog
        FileOpen.Filter = "Archivo JPG|*.jpg"
        Dim Anterior As Image = PictureBox2.Image
        If FileOpen.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Image.FromFile keeps the file open for as long as the image lives, so the previous
            ' image is disposed below.
            PictureBox2.Image = Image.FromFile(FileOpen.FileName)
        Else
            PictureBox2.Image = Nothing
        End If
        ' The photo shown before is released, and with it its file.
        If Anterior IsNot Nothing Then Anterior.Dispose()
    End Sub



    ''' <summary>
    ''' Saves the new worker. The checks run in screen order and stop at the first empty field,
    ''' focusing it; next, all ten finger slots must be filled, and then NS_Empleados must hold no
    ''' worker with the same three names and none with the same CURP. Only then does Id_Empleado
    ''' register the worker, Agregar get the new Id and the form get cleared.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        If Trim(TextBox1.Text) = "" Then
            MsgBox("Primero ingrese el nombre del empleado", MsgBoxStyle.Information, Letrero)
            TextBox1.Focus()
            Exit Sub
        End If

        If Trim(TextBox2.Text) = "" Then
            MsgBox("Primero ingrese el apellido paterno", MsgBoxStyle.Information, Letrero)
            TextBox2.Focus()
            Exit Sub
        End If

        If Trim(TextBox3.Text) = "" Then
            MsgBox("Primero ingrese el apellido materno", MsgBoxStyle.Information, Letrero)
            TextBox3.Focus()
            Exit Sub
        End If

        If Trim(TextBox4.Text) = "" Then
            MsgBox("Primero ingrese la clave del empleado", MsgBoxStyle.Information, Letrero)
            TextBox4.Focus()
            Exit Sub
        End If
        If Trim(TextBox5.Text) = "" Then
            MsgBox("Primero ingrese CURP del empleado", MsgBoxStyle.Information, Letrero)
            TextBox5.Focus()
            Exit Sub
        End If
        If Trim(C1.Text) = "" Then
            MsgBox("Primero seleccione el tipo de pago", MsgBoxStyle.Information, Letrero)
            C1.Focus()
            Exit Sub
        End If

        If Trim(ComboBox1.Text) = "" Then
            MsgBox("Primero seleccione el tipo de empleado", MsgBoxStyle.Information, Letrero)
            ComboBox1.Focus()
            Exit Sub
        End If
        If Trim(ComboBox1.Text) = "" Then
            MsgBox("Primero seleccione el tipo de empleado", MsgBoxStyle.Information, Letrero)
            ComboBox1.Focus()
            Exit Sub
        End If
        If PictureBox2.Image Is Nothing Then
            MsgBox("Primero seleccione la fotografia del empleado", MsgBoxStyle.Information, Letrero)
            Exit Sub
        End If

        ' Id_Empleado serializes every slot from 0 to 9, so all ten must hold a template.
        For i = 0 To 9
            If Templates(i) Is Nothing Then
                MsgBox("Faltan algunos dedos por registrar,verifique", MsgBoxStyle.Information, Letrero)
                Exit Sub
            End If
        Next

        Dim ban As Integer
        ' Cmd and Cn are shared with Id_Empleado; Parameters.Clear is needed because each query
        ' adds its own parameters to the same command.
        Cn.Open()
        Cmd.Connection = Cn
        Cmd.Parameters.Clear()
        Cmd.CommandText = "SELECT DQId_Empleado,DQClaveEmp FROM NS_Empleados WHERE DQNombre=@Nombre AND DQAPaterno=@Paterno AND DQAMaterno=@Materno;"
        Cmd.Parameters.AddWithValue("@Nombre", TextBox1.Text)
        Cmd.Parameters.AddWithValue("@Paterno", TextBox2.Text)
        Cmd.Parameters.AddWithValue("@Materno", TextBox3.Text)
        Dr = Cmd.ExecuteReader
        ban = 0
        ' The loop reads every row only to learn whether there was one, so ban ends as 1 if any
        ' row matched.
        While (Dr.Read)
            ban = 1
        End While
        Cn.Close()
        If ban = 1 Then
            MsgBox("El trabajador indicado ya existe, verifique si necesita reingresarlo", MsgBoxStyle.Information, Letrero)
            Enfoca(TextBox1)
            Exit Sub
        Else
            Cn.Open()
            Cmd.Connection = Cn
            Cmd.Parameters.Clear()
            ' The same test on CURP alone, run only when the name check found nothing.
            Cmd.CommandText = "SELECT DQId_Empleado,DQClaveEmp FROM NS_Empleados WHERE DQCurp=@Curp;"
            Cmd.Parameters.AddWithValue("@Curp", TextBox5.Text)
            Dr = Cmd.ExecuteReader
            ban = 0
            While (Dr.Read)
                ban = 1
            End While
            Cn.Close()
            If ban = 1 Then
                MsgBox("El curp indicado ya existe, verifique si necesita reingresarlo", MsgBoxStyle.Information, Letrero)
                Enfoca(TextBox1)
                Exit Sub
            End If

        End If
        Dim Ident As Long
        ' Ident is -1 when the stored procedure call failed; its message is shown and the form
        ' keeps the data for another try.
        Ident = Id_Empleado()
        If Ident = -1 Then Exit Sub
        ' Agregar gets the Id that the stored procedure returned.
        Agregar(Ident)
        ' The form is cleared before the confirmation appears; Ident still holds the Id for the
        ' message.
        Limpiar_Campos()
        MsgBox("Se ha registrado el empleado con clave" + Ident.ToString())
    End Sub

    ''' <summary>
    ''' Registers the worker through the stored procedure Alta_Empleados and returns the Id it
    ''' writes to its output parameter Idd. The photo is re-encoded into bytes, each of the ten
    ''' templates is sent as the XML from Fmd.SerializeXml, and the names and key go in upper case.
    ''' The type and payment values come from the Id-holding combos ComboBox2 and C2. On any error
    ''' it shows the error and returns -1.
    ''' </summary>
    Private Function Id_Empleado() As Long
        Dim ByteStr As MemoryStream
        Dim Foto() As Byte
        ByteStr = New MemoryStream
        ' RawFormat saves in the format the image was loaded in, so a JPG chosen in Button15 goes
        ' out as JPEG bytes; Button13 has already checked that PictureBox2.Image is not Nothing.
        PictureBox2.Image.Save(ByteStr, PictureBox2.Image.RawFormat)
        Id_Empleado = 0
        ' ToArray copies only the ByteStr.Length bytes written, which are sent as ImagenEnBytes.
        Foto = ByteStr.ToArray()
        ' Cmd is switched to stored-procedure mode here and back to Text at the end, because
        ' Button13 runs plain SQL on the same Cmd.
        Cmd.CommandType = CommandType.StoredProcedure
        Cmd.Parameters.Clear()

        Try
            Cmd.CommandText = "Alta_Empleados"
            Cmd.Parameters.AddWithValue("IdEmpresa", NTienda)
            Cmd.Parameters("IdEmpresa").Direction = ParameterDirection.Input
            Cmd.Parameters.AddWithValue("Paterno", UCase(TextBox2.Text))
            Cmd.Parameters("Paterno").Direction = ParameterDirection.Input
            Cmd.Parameters.AddWithValue("Materno", UCase(TextBox3.Text))
            Cmd.Parameters("Materno").Direction = ParameterDirection.Input
            Cmd.Parameters.AddWithValue("Nombres", UCase(TextBox1.Text))
            Cmd.Parameters("Nombres").Direction = ParameterDirection.Input
            Cmd.Parameters.AddWithValue("ClaveEmp", UCase(TextBox4.Text))
            Cmd.Parameters("ClaveEmp").Direction = ParameterDirection.Input
            Cmd.Parameters.AddWithValue("TipoEmpleado", ComboBox2.Text)
            Cmd.Parameters("TipoEmpleado").Direction = ParameterDirection.Input
            ' Huella1 to Huella10 follow Templates(0) to Templates(9), the same finger order as
            ' Btn_1 to Btn_10.
            Cmd.Parameters.AddWithValue("Huella1", Fmd.SerializeXml(Templates(0)))
            Cmd.Parameters("Huella1").Direction = ParameterDirection.Input
            Cmd.Parameters.AddWithValue("Huella2", Fmd.SerializeXml(Templates(1)))
            Cmd.Parameters("Huella2").Direction = ParameterDirection.Input
            Cmd.Parameters.AddWithValue("Huella3", Fmd.SerializeXml(Templates(2)))
            Cmd.Parameters("Huella3").Direction = ParameterDirection.Input
            Cmd.Parameters.AddWithValue("Huella4", Fmd.SerializeXml(Templates(3)))
            Cmd.Parameters("Huella4").Direction = ParameterDirection.Input
            Cmd.Parameters.AddWithValue("Huella5", Fmd.SerializeXml(Templates(4)))
            Cmd.Parameters("Huella5").Direction = ParameterDirection.Input
            Cmd.Parameters.AddWithValue("Huella6", Fmd.SerializeXml(Templates(5)))
            Cmd.Parameters("Huella6").Direction = ParameterDirection.Input
            Cmd.Parameters.AddWithValue("Huella7", Fmd.SerializeXml(Templates(6)))
            Cmd.Parameters("Huella7").Direction = ParameterDirection.Input
            Cmd.Parameters.AddWithValue("Huella8", Fmd.SerializeXml(Templates(7)))
            Cmd.Parameters("Huella8").Direction = ParameterDirection.Input
            Cmd.Parameters.AddWithValue("Huella9", Fmd.SerializeXml(Templates(8)))
            Cmd.Parameters("Huella9").Direction = ParameterDirection.Input
            Cmd.Parameters.AddWithValue("Huella10", Fmd.SerializeXml(Templates(9)))
            Cmd.Parameters("Huella10").Direction = ParameterDirection.Input
            ' For this output parameter the 0 only sets the initial value and type; after
            ' ExecuteNonQuery its Value is the Id assigned by the procedure, so a Value of 57
            ' makes this function return 57.
            Cmd.Parameters.AddWithValue("Idd", 0)
            Cmd.Parameters("Idd").Direction = ParameterDirection.Output
            Cmd.Parameters.AddWithValue("ImagenEnBytes", Foto)
            Cmd.Parameters("ImagenEnBytes").Direction = ParameterDirection.Input
            ' TipoEmple carries the same ComboBox2 value as TipoEmpleado.
            Cmd.Parameters.AddWithValue("TipoEmple", ComboBox2.Text)
            Cmd.Parameters("TipoEmple").Direction = ParameterDirection.Input
            Cmd.Parameters.AddWithValue("TipoPago", C2.Text)
            Cmd.Parameters("TipoPago").Direction = ParameterDirection.Input
            Cmd.Parameters.AddWithValue("CURP", TextBox5.Text)
            Cmd.Parameters("CURP").Direction = ParameterDirection.Input

            Cn.Open()
            Cmd.Connection = Cn
            Cmd.ExecuteNonQuery()
            Id_Empleado = CInt(Cmd.Parameters("Idd").Value.ToString)
            Cn.Close()
        Catch ex As Exception
            Cn.Close()
            MsgBox(Err.Number & " " & Err.Description)
            Id_Empleado = -1
        End Try
        ' Runs on both the success and the error path because it follows the Try block.
        Cmd.CommandType = CommandType.Text

    End Function

    ''' <summary>
    ''' Writes the worker's data and ten templates to AS_Empleados under the Id from Id_Empleado.
    ''' AS_Status is 1, the value that the active-employee search in Validar_Existente selects.
    ''' </summary>
    Private Sub InsertaComandos(ByVal ID As Long)
        CnAcc.Open()
        CmdAcc.Connection = CnAcc
        CmdAcc.CommandText = "INSERT INTO AS_Empleados(AS_Id,AS_Nombre,AS_Paterno,AS_MAterno,AS_CveEmp,AS_TipoEmpleado,AS_Huella1,AS_Huella2,AS_Huella3,AS_Huella4,AS_Huella5,AS_Huella6,AS_Huella7," + _
                             "AS_Huella9,AS_Huella10,AS_Status,AS_Empresa)" + _
                             "VALUES((@Id,@Nombre,@Paterno,@Materno,@CveEmp,@TipoEmp,@Huella1,@Huella2,@Huella3,@Huella4,@Huella5,@Huella6,@Huella7,@Huella8,@Huella9,@Huella10,@Status,@Empresa);"
        CmdAcc.Parameters.AddWithValue("@Id", ID)
        CmdAcc.Parameters.AddWithValue("@Nombre", TextBox1.Text)
        CmdAcc.Parameters.AddWithValue("@Paterno", TextBox2.Text)
        CmdAcc.Parameters.AddWithValue("@Materno", TextBox3.Text)
        CmdAcc.Parameters.AddWithValue("@CveEmp", TextBox4.Text)
        CmdAcc.Parameters.AddWithValue("@TipoEmp", ComboBox2.Text)
        CmdAcc.Parameters.AddWithValue("@Huella1", Templates(0))
        CmdAcc.Parameters.AddWithValue("@Huella2", Templates(1))
        CmdAcc.Parameters.AddWithValue("@Huella3", Templates(2))
        CmdAcc.Parameters.AddWithValue("@Huella4", Templates(3))
        CmdAcc.Parameters.AddWithValue("@Huella5", Templates(4))
        CmdAcc.Parameters.AddWithValue("@Huella6", Templates(5))
        CmdAcc.Parameters.AddWithValue("@Huella7", Templates(6))
        CmdAcc.Parameters.AddWithValue("@Huella8", Templates(7))
        CmdAcc.Parameters.AddWithValue("@Huella9", Templates(8))
        CmdAcc.Parameters.AddWithValue("@Huella10", Templates(9))
        CmdAcc.Parameters.AddWithValue("@Status", 1)
        CmdAcc.Parameters.AddWithValue("@Empresa", NTienda)

        CmdAcc.ExecuteReader()
        CnAcc.Close()

    End Sub

    ''' <summary>
    ''' Returns 1 when a captured print matches a print of an active employee in AS_Empleados;
    ''' before returning, it clears Templates(Indice) and resets the counter label. It also returns 1
    ''' when the check fails with an error, after showing it. Otherwise it returns 0.
    ''' </summary>
    Private Function Validar_Existente(ByVal IdDedito As Integer) As Integer
        Dim nombre As String
        Dim IdBase As Integer
        Dim Cve_Emp As String
        Dim i As Integer
        Dim Identificado As Integer
        Dim Verificacion As IdentifyResult
        Dim Templates1 As Fmd

        ' Stays 0 unless a match is found or an error occurs.
        Identificado = 0
        IdBase = 0
        Try
            ' Same threshold as OnCaptured.
            Dim score As Integer = DPFJ_PROBABILITY_ONE / 100000
            CnAcc.Open()
            ' Every active employee's stored slots are compared, and ordering by AS_Id makes the
            ' first owner reported the one with the lowest Id.
            CmdAcc.CommandText = "SELECT * FROM AS_Empleados WHERE AS_Status=1 order by AS_Id"
            CmdAcc.Connection = CnAcc
            DrAcc = CmdAcc.ExecuteReader()
            While DrAcc.Read
                nombre = DrAcc.Item("AS_Nombre").ToString
                Cve_Emp = DrAcc.Item("AS_CveEmp").ToString
                For i = 1 To 10
                    ' A finger slot stored empty has no print to compare.
                    If DrAcc.Item("AS_Huella" & i).ToString = "" Then Continue For
                    ' Each stored print is the probe and the form's Templates array the gallery,
                    ' so a stored print that matches any finger captured so far counts, not only
                    ' the new one.
                    Templates1 = Fmd.DeserializeXml(DrAcc.Item("AS_Huella" & i).ToString)
                    Verificacion = DPUruNet.Comparison.Identify(Templates1, 0, Templates, score, 2)
                    If Verificacion.ResultCode <> DPUruNet.Constants.ResultCode.DP_SUCCESS Then
                        Throw New Exception(Verificacion.ResultCode.ToString())
                    End If
                    ' Any candidate counts as a match.
                    If Verificacion.Indexes.Length <> 0 Then
                        ' The slot is emptied here; after the 1 is returned, OnCaptured empties it
                        ' again and clears PreEnrolar.
                        Templates(Indice) = Nothing
                        ' The connection is closed before the MsgBox, so it is not held open while
                        ' the user reads the message.
                        CnAcc.Close()
                        MsgBox("El dedo ingresado pertenece a " + Cve_Emp + " " + nombre, MsgBoxStyle.Exclamation, Letrero)
                        Label1.Text = 4
                        Identificado = 1
                        ' Exit While leaves both the For and the While loop, so the search ends at
                        ' the first owner found.
                        Exit While
                    End If
                Next
            End While
            CnAcc.Close()
        Catch ex As Exception
            CnAcc.Close()
            MsgBox(Err.Number & " " & Err.Description)
            ' A check that could not run refuses the print rather than pass it.
            Identificado = 1
        End Try
        Return Identificado
    End Function

    ''' <summary>
    ''' Keeps C2 on the same index, so C2.Text is the TP_Id that Id_Empleado sends as TipoPago.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C1.SelectedIndexChanged
        C2.SelectedIndex = C1.SelectedIndex
    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click

    End Sub

    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click

    End Sub
End Class
