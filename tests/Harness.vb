Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Web
Imports Npgsql

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The running site and its database, as the tests reach them.</summary>
Public Module Site
    Public ReadOnly BaseUrl As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080")
    Private Const ConnectionString As String = "Host=127.0.0.1;Port=5433;Database=consumption;Username=consumption;Password=consumption"

    ''' <summary>Loads db/schema.sql and db/sample.sql again.</summary>
    Public Sub ReloadSampleData()
        Dim db As String = Path.Combine(Path.GetDirectoryName(GetType(Site).Assembly.Location), "..", "..", "db")
        Execute(File.ReadAllText(Path.Combine(db, "schema.sql")) & File.ReadAllText(Path.Combine(db, "sample.sql")))
    End Sub

    Public Function Query(sql As String, ParamArray args() As Object) As DataTable
        Using con As New NpgsqlConnection(ConnectionString)
            con.Open()
            Using cmd As New NpgsqlCommand(sql, con)
                For i As Integer = 0 To args.Length - 1
                    cmd.Parameters.AddWithValue("p" & i, args(i))
                Next
                Dim dt As New DataTable()
                dt.Load(cmd.ExecuteReader())
                Return dt
            End Using
        End Using
    End Function

    Public Function Scalar(sql As String, ParamArray args() As Object) As Object
        Dim dt As DataTable = Query(sql, args)
        Return If(dt.Rows.Count = 0, Nothing, dt.Rows(0)(0))
    End Function

    Public Sub Execute(sql As String, ParamArray args() As Object)
        Query(sql, args)
    End Sub

    ''' <summary>Quantity and loose quantity of a stock row of OU1.</summary>
    Public Function Stock(item As String, batch As String) As Decimal()
        Dim row As DataRow = Query("SELECT itn_qty, itn_loose FROM stock WHERE ou_code = 'OU1' AND it_code = @p0 AND batch = @p1",
                                   item, batch).Rows(0)
        Return {CDec(row(0)), CDec(row(1))}
    End Function
End Module

''' <summary>A browser over HTTP: its cookies, the page it shows and the fields of that page's form,
''' posted back as the browser does (full postbacks).</summary>
Public Class Browser
    Private ReadOnly cookies As New CookieContainer()
    Public Property Html As String = ""
    Public Property Url As String = ""
    Public ReadOnly Fields As New Dictionary(Of String, String)

    Public Function SignIn(Optional user As String = "U01", Optional outlet As String = "OU1") As Browser
        Open("/SignIn.aspx?user=" & user & "&outlet=" & outlet)
        Return Me
    End Function

    Public Function Open(path As String) As String
        Return Send(BaseUrl & path, Nothing)
    End Function

    ''' <summary>Posts a page method's JSON and returns the answer.</summary>
    Public Function PostJson(path As String, json As String) As String
        Dim request As HttpWebRequest = NewRequest(BaseUrl & path)
        request.Method = "POST"
        request.ContentType = "application/json; charset=utf-8"
        Dim body As Byte() = Encoding.UTF8.GetBytes(json)
        request.GetRequestStream().Write(body, 0, body.Length)
        Using response = request.GetResponse(), reader As New StreamReader(response.GetResponseStream())
            Return reader.ReadToEnd()
        End Using
    End Function

    ''' <summary>The page method BindBatch, as the page's script calls it: the HTML of the item's batch list.</summary>
    Public Function BindBatch(itemCode As String) As String
        Dim answer = New System.Web.Script.Serialization.JavaScriptSerializer().DeserializeObject(
            PostJson("/Indent/Consumption.aspx/BindBatch", "{""itemCode"": """ & itemCode & """}"))
        Return CStr(answer("d"))
    End Function

    ''' <summary>Enters an item code in the entry row as the page's script does: BindBatch lists the batches, the item
    ''' fills in from the list and, when a batch is given, a click on its row picks it.</summary>
    Public Function EnterItem(itemCode As String, Optional batch As String = Nothing) As Browser
        Dim rows = Regex.Matches(BindBatch(itemCode), "<tr title=.*?</tr>").Cast(Of Match)().Select(Function(m) m.Value).ToList()
        Dim row As String = If(batch Is Nothing, rows(0), rows.First(Function(r) Hidden(r, "hdn_batch") = batch))
        SetField("txt_itemalias", itemCode).SetField("hdnFooterMedCode", Hidden(row, "hdn_it_code"))
        SetField("hdnit_code", Hidden(row, "hdn_it_code")).SetField("hdnFooteritcode", Hidden(row, "hdn_it_code"))
        SetField("txt_MedList", Hidden(row, "hdn_itc_Desc")).SetField("hdnitc_desc", Hidden(row, "hdn_itc_Desc"))
        SetField("txt_MedCat", Hidden(row, "hdn_mcc_desc")).SetField("hdnmcc_desc", Hidden(row, "hdn_mcc_desc"))
        SetField("hdnmc_code", Hidden(row, "hdn_mcCode")).SetField("hdnBatchRequired", Hidden(row, "hdn_mccbatchrqd"))
        If batch IsNot Nothing Then
            SetField("hdnslno", Hidden(row, "hdnslno")).SetField("txt_batch", batch).SetField("hdnbatch", batch)
            SetField("txt_Qoh", Hidden(row, "hdn_qoh")).SetField("hdnqoh", Hidden(row, "hdn_qoh"))
            SetField("hdnDoctype", Hidden(row, "hdn_itcDoctypeval")).SetField("hdndocno", Hidden(row, "hdn_itcdocnoval"))
            SetField("hdnitcslno", Hidden(row, "hdn_itcSlno"))
        End If
        Return Me
    End Function

    Private Shared Function Hidden(row As String, id As String) As String
        Return Regex.Match(row, "id='" & id & "' value='([^']*)'").Groups(1).Value
    End Function

    ''' <summary>Enters an item line in the entry row and clicks Add.</summary>
    Public Function AddLine(itemCode As String, batch As String, qty As String, Optional loose As String = "") As String
        EnterItem(itemCode, batch).SetField("txtQtyConsum", qty).SetField("txtLooseConsum", loose)
        Return Click("StoreReqImagebtnAdd")
    End Function

    ''' <summary>The item lines shown, each as "item batch qty loose".</summary>
    Public Function Lines() As List(Of String)
        Return Fields.Keys.Where(Function(k) k.EndsWith("$hdn_it_code")).Select(Function(k) String.Join(" ",
            Fields(k), Fields(k.Replace("hdn_it_code", "hdn_batch")), Fields(k.Replace("hdn_it_code", "hdn_qtyConsum")),
            Fields(k.Replace("hdn_it_code", "hdn_LooseConsum")))).ToList()
    End Function

    ''' <summary>Sets the field whose name is, or ends with, "$" and the given name.</summary>
    Public Function SetField(name As String, value As String) As Browser
        Fields(FieldName(name)) = value
        Return Me
    End Function

    Public Function Field(name As String) As String
        Return Fields(FieldName(name))
    End Function

    Private Function FieldName(name As String) As String
        Dim key As String = Fields.Keys.LastOrDefault(Function(k) k = name OrElse k.EndsWith("$" & name))
        If key Is Nothing Then Throw New KeyNotFoundException("No field " & name & " on the page")
        Return key
    End Function

    ''' <summary>Clicks a submit button (its name and value posted).</summary>
    Public Function Click(name As String) As String
        Dim button As Match = Regex.Matches(Html, "<input[^>]*name=""([^""]*\$)?" & Regex.Escape(name) & """[^>]*>").Cast(Of Match)().Last()
        Dim extra As New Dictionary(Of String, String)
        Dim fullName As String = Attr(button.Value, "name")
        If Attr(button.Value, "type") = "image" Then
            extra(fullName & ".x") = "5"
            extra(fullName & ".y") = "5"
        Else
            extra(fullName) = Attr(button.Value, "value")
        End If
        Return Post(extra)
    End Function

    ''' <summary>Clicks an image button of a repeater row whose command argument is shown by the row's position.</summary>
    Public Function ClickInRow(buttonId As String, row As Integer) As String
        Dim names = Regex.Matches(Html, "name=""([^""]*\$" & Regex.Escape(buttonId) & ")""").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToList()
        Return Post(New Dictionary(Of String, String) From {{names(row) & ".x", "5"}, {names(row) & ".y", "5"}})
    End Function

    ''' <summary>A postback of __doPostBack(target, '').</summary>
    Public Function PostBack(target As String) As String
        Return Post(New Dictionary(Of String, String) From {{"__EVENTTARGET", target}, {"__EVENTARGUMENT", ""}})
    End Function

    Private Function Post(extra As Dictionary(Of String, String)) As String
        Dim all As New Dictionary(Of String, String)(Fields)
        For Each pair In extra
            all(pair.Key) = pair.Value
        Next
        Dim body As String = String.Join("&", all.Select(Function(p) HttpUtility.UrlEncode(p.Key) & "=" & HttpUtility.UrlEncode(p.Value)))
        Return Send(Url, body)
    End Function

    Private Function NewRequest(address As String) As HttpWebRequest
        Dim request As HttpWebRequest = CType(WebRequest.Create(address), HttpWebRequest)
        request.CookieContainer = cookies
        request.AllowAutoRedirect = True
        Return request
    End Function

    Private Function Send(address As String, body As String) As String
        Dim request As HttpWebRequest = NewRequest(address)
        If body IsNot Nothing Then
            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(body)
            request.GetRequestStream().Write(bytes, 0, bytes.Length)
        End If
        Using response As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse), reader As New StreamReader(response.GetResponseStream())
            Html = reader.ReadToEnd()
            Url = response.ResponseUri.ToString()
        End Using
        Fields.Clear()
        For Each input As Match In Regex.Matches(Html, "<input\s[^>]*>")
            Dim type As String = Attr(input.Value, "type")
            Dim name As String = Attr(input.Value, "name")
            If name = "" OrElse type = "submit" OrElse type = "image" OrElse type = "button" Then Continue For
            Fields(name) = Attr(input.Value, "value")
        Next
        Return Html
    End Function

    Private Shared Function Attr(tag As String, name As String) As String
        Dim m As Match = Regex.Match(tag, "\s" & name & "=""([^""]*)""", RegexOptions.IgnoreCase)
        Return If(m.Success, HttpUtility.HtmlDecode(m.Groups(1).Value), "")
    End Function

    ''' <summary>The text of the element with the given id (tags removed, trimmed).</summary>
    Public Function Text(id As String) As String
        Dim m As Match = Regex.Match(Html, "id=""" & Regex.Escape(id) & """[^>]*>(.*?)</", RegexOptions.Singleline)
        Return If(m.Success, HttpUtility.HtmlDecode(m.Groups(1).Value).Trim(), Nothing)
    End Function

    ''' <summary>Whether the page asks the browser to run a script containing the text.</summary>
    Public Function Says(text As String) As Boolean
        Return Html.Contains(text)
    End Function
End Class
