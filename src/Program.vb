''' <summary>
''' Enables visual styles, then runs the main form on an STA thread until it closes.
''' </summary>
Friend NotInheritable Class Program

    Private Sub New()
    End Sub

    <STAThread()>
    Public Shared Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Application.Run(New MainForm())
    End Sub

End Class
