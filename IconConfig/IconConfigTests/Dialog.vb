Imports System.Runtime.ExceptionServices

' IconConfig's form, built as Module1.Main builds it, with its settings.XML, LauncherIcons and
' Wallpapers beside IconConfig.exe in the test's folder.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Dialog

    Public ReadOnly AppPath As String = Path.GetDirectoryName(GetType(IconConfig.IconConfig).Assembly.Location)

    ''' <summary>
    ''' A new settings file holding the key and value pairs.
    ''' </summary>
    Public Sub WriteSettings(ByVal ParamArray aPairs() As String)
        Dim sSettings As String = "<configuration><appSettings>"
        For i As Integer = 0 To aPairs.Length - 1 Step 2
            sSettings &= "<add key=""" & aPairs(i) & """ value=""" & aPairs(i + 1) & """ />"
        Next
        File.WriteAllText(Path.Combine(AppPath, "settings.XML"), sSettings & "</appSettings></configuration>")
    End Sub

    Public Function Setting(ByVal sKey As String) As String
        Return New IconConfig.cConfig(Path.Combine(AppPath, "settings.XML")).GetSettingDefault(sKey, Nothing)
    End Function

    ''' <summary>
    ''' A one-colour PNG image file.
    ''' </summary>
    Public Sub WriteImage(ByVal sFile As String, ByVal oColor As Color, ByVal iWidth As Integer, ByVal iHeight As Integer)
        Using bm As New Bitmap(iWidth, iHeight), g As Graphics = Graphics.FromImage(bm)
            g.Clear(oColor)
            bm.Save(sFile, Imaging.ImageFormat.Png)
        End Using
    End Sub

    Public Function ColorAt(ByVal oImage As Image, ByVal x As Integer, ByVal y As Integer) As Integer
        Return CType(oImage, Bitmap).GetPixel(x, y).ToArgb()
    End Function

    ''' <summary>
    ''' Shows the dialog started with sArgs and runs the test's steps on it, on a thread of its own,
    ''' so that Application.Exit on closing ends only that thread's message loop. A message box
    ''' that nobody answers fails the test after a minute.
    ''' </summary>
    Public Sub WithDialog(ByVal sArgs() As String, ByVal oSteps As Action(Of IconConfig.IconConfig))
        Dim oError As ExceptionDispatchInfo = Nothing
        Dim oThread As New Thread(
            Sub()
                Try
                    IconConfig.Module1.sCmdArgs = sArgs
                    Using f As New IconConfig.IconConfig()
                        f.Show()
                        Application.DoEvents()
                        oSteps(f)
                    End Using
                Catch ex As Exception
                    oError = ExceptionDispatchInfo.Capture(ex)
                End Try
            End Sub)
        oThread.IsBackground = True
        oThread.SetApartmentState(ApartmentState.STA)
        oThread.Start()
        If Not oThread.Join(60000) Then Throw New TimeoutException("The dialog waits, maybe in a message box.")
        If oError IsNot Nothing Then oError.Throw()
    End Sub

End Module
