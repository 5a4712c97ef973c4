Public Class Probe
    <Fact>
    Public Sub Explore()
        Dim t As New Threading.Thread(Sub()
            Try
                Dim f As New VBSearchKeywords3.frmVBSearchKeywords3
                f.Show()
                Application.DoEvents()
                Console.WriteLine("Shown " & f.STS_STATUS.Text)
                Console.WriteLine("Dir " & VBSearchKeywords3.My.MyProject.Application.Info.DirectoryPath)
                Dim o = CreateObject("Excel.Application")
                Console.WriteLine("Excel " & o.Version)
                Dim tm As New Timer With {.Interval = 500}
                AddHandler tm.Tick, Sub()
                    tm.Stop()
                    For Each x As Form In Application.OpenForms
                        Console.WriteLine("open: " & x.GetType().FullName)
                        For Each fi In x.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
                            Console.WriteLine("  " & fi.Name & " : " & fi.FieldType.Name)
                        Next
                    Next
                    Application.OpenForms(Application.OpenForms.Count - 1).Close()
                End Sub
                tm.Start()
                f.CCN_TXT_PATHNAME.ShowFolderBrowserDialog()
                Console.WriteLine("after dialog " & f.CCN_TXT_PATHNAME.PathName)
                f.Close()
            Catch ex As Exception
                Console.WriteLine(ex.ToString())
            End Try
        End Sub)
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.Start() : t.Join()
    End Sub
End Class
