Public Class about
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Names the program with the version of the assembly it was built as.
        LblProgram.Text = "PC Timer " & GetType(about).Assembly.GetName().Version.ToString()
    End Sub

End Class
