' Shows an advertisement page in a browser control when the form loads. It downloads a Shift_JIS
' text list of URLs, one per CRLF-separated line, picks one using a pool of cryptographically
' random bytes, and waits until the page has finished loading. A timer then brings the form to the
' front once. If the list cannot be fetched, the form closes.
Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography
Public Class Formad
    Dim adurl As String = "http://www.vendor.example/ad/"
    ''' <summary>
    ''' Pool of random byte values (0 to 255) consumed from the front, and refilled by rand whenever
    ''' fewer than 100 remain.
    ''' </summary>
    Dim ranarray As New ArrayList
    Dim ndb As New NonDispBrowser
    Private Sub Formad_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        advertise1()

        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Returns True and fills source with the decoded body on success; any exception gives False
    ''' and leaves source as it was.
    ''' </summary>
    Public Function getwebpagesource(ByVal URL As String, ByRef source As String, ByVal charCode As String) As Boolean
        Dim objWebReq As WebRequest
        Dim objResp As HttpWebResponse
        Dim st As Stream
        Dim sr As StreamReader
        Try

            'リクエストの作成
            objWebReq = WebRequest.Create(URL)
            'レスポンスの取得
            objResp = CType(objWebReq.GetResponse(), HttpWebResponse)
            'ストリームの取得
            st = objResp.GetResponseStream()
            'ストリームを開く
            sr = New StreamReader(st, Encoding.GetEncoding(charCode))
            'ストリームから文字列を取得します。
            source = sr.ReadToEnd()
            'ストリームを閉じる
            sr.Close()
            st.Close()
            'レスポンスを閉じる
            objResp.Close()

            Return True
        Catch ex As Exception
            Return False
        Finally
            If objResp IsNot Nothing Then objResp.Close()
        End Try
    End Function
    Private Function rand() As Integer
        ' An upper bound of 10000 gives 10001 bytes, each appended to the pool.
        Dim b(10000) As Byte
        Dim rg As RNGCryptoServiceProvider
        rg = New RNGCryptoServiceProvider()
        rg.GetBytes(b)

        Dim bvalue As Integer
        For Each bvalue In b
            ranarray.Add(bvalue)
        Next
        Return 0

    End Function
    Private Sub advertise1()
        If ranarray.Count < 100 Then
            rand()
        End If
        Dim urlarray As New ArrayList
        Dim outsource As String = ""
        Dim showurl As String
        Dim sline As String
        If getwebpagesource(adurl, outsource, "shift_jis") Then
            If outsource = "" Then
                Exit Sub
            End If
            Dim sa() As String = Split(outsource, vbCrLf)
            For Each sline In sa
                If sline <> "" Then
                    urlarray.Add(sline)
                End If
            Next

            If urlarray.Count > 0 Then
                ' For example, a pooled byte of 203 with 3 URLs selects index 203 Mod 3 = 2, the
                ' last line.
                showurl = urlarray(ranarray(0) Mod urlarray.Count)
                ' Removing the used byte keeps later calls from reusing it.
                ranarray.RemoveAt(0)

                Wb.Navigate(showurl)
                ' DoEvents keeps window messages flowing so the control can progress; Load does
                ' not return until the page is complete.
                While Not (Wb.ReadyState = WebBrowserReadyState.Complete)
                    Debug.Print(Wb.ReadyState)
                    System.Windows.Forms.Application.DoEvents()
                End While

            End If
        Else
            Me.Close()
        End If
    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        ' Stopping the timer first makes this tick run only once.
        Timer1.Stop()
        Me.Activate()
    End Sub
End Class
