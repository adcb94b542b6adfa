''' <summary>
''' Example host of the SerialNumber library: a form holding one SerialNumberCtrl, a label that
''' shows the serial from SerialChanged and says when SerialCompleted was raised, and a
''' PropertyGrid bound to the control, standing in for the designer's Properties window.
''' </summary>
Public Class ExampleForm
    Inherits Form

    Private WithEvents m_Serial As New SerialNumber.SerialNumberCtrl()
    Private ReadOnly m_Status As New Label()
    Private ReadOnly m_Properties As New PropertyGrid()

    Public Sub New()
        Text = "SerialNumberCtrl example"
        ClientSize = New Size(380, 480)
        m_Serial.SetBounds(12, 12, 352, 22)
        m_Serial.MoveToNextBoxWhenFull = True
        m_Status.SetBounds(12, 44, 352, 20)
        m_Status.Text = "Type a serial."
        m_Properties.SetBounds(12, 72, 352, 396)
        m_Properties.SelectedObject = m_Serial
        Controls.AddRange(New Control() {m_Serial, m_Status, m_Properties})
    End Sub

    Private Sub m_Serial_SerialChanged(ByVal CurrentSerial As String) Handles m_Serial.SerialChanged
        m_Status.Text = "Serial: " & CurrentSerial
    End Sub

    Private Sub m_Serial_SerialCompleted(ByVal CompleteSerial As String) Handles m_Serial.SerialCompleted
        m_Status.Text = "Serial completed: " & CompleteSerial
    End Sub

    <STAThread>
    Public Shared Sub Main()
        Application.Run(New ExampleForm())
    End Sub
End Class
