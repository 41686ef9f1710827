Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Common.Collections
Imports Cylaza.Mediware.CAS.Domain.Model

''' <summary>
''' Code-behind for a page that searches death-registration entries by a date range and an optional
''' patient number, showing the results in a repeater. Each search method builds a SQL filter
''' fragment in `_Filter` from the date range and patient boxes. `SearchDealthEntry` passes that
''' fragment to `SerachDeathEntry`, together with the `From` query value for some callers. The first
''' load and the Clear button both reset the range to the last 365 days and search again. Client
''' messages and date-picker setup are sent as registered script blocks.
''' </summary>
Public Class IP_DeathEntrySearch
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    ''' <summary>
    ''' Starts empty, so binding it when the date range is invalid clears the repeater.
    ''' </summary>
    Dim dt As New DataTable
    Dim _ipAdmissionBLL As New IPAdmissionBLL
    Dim _genFunc As New GenFunction
    Dim frmdate As New DateTime
    Dim todate As New DateTime
    Dim ptno As String
    Dim _Filter As String = ""

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs on every load, including postbacks, so the client date pickers are set up again
        ' after each round trip.
        _genFunc.RunScript(Me, "SetDatePicker();", True)
        If Not IsPostBack Then
            txtFromdate.Value = DateTime.Now.Date.AddDays(-365).ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture())
            txtTodate.Value = DateTime.Now.Date.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture())
            SearchDealthEntry()

            If Request("From") = "NS" Then
            End If
        End If
    End Sub

    Protected Sub rptDeathEntrySearch_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.RepeaterItemEventArgs) Handles rptDeathEntrySearch.ItemDataBound
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            Dim lblDate As Label = CType(e.Item.FindControl("lblDrddate"), Label) ' get label
            Dim dt As String = lblDate.Text
            Dim date1 As Date
            ' Reparses the bound text with the 12-hour pattern and writes it back with the
            ' invariant culture, so the display does not follow the server's culture.
            _genFunc.ConvertToDate(dt, date1, "dd/MM/yyyy hh:mm:ss tt")
            lblDate.Text = date1.ToString("dd/MM/yyyy hh:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture())
        End If
    End Sub

    Protected Sub btnSearch_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.ServerClick
        SearchDealthEntry()
    End Sub
    Protected Sub btnClear_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.ServerClick
        Try
            txtPatientidSearch.Value = ""
            rptDeathEntrySearch.DataSource = Nothing
            rptDeathEntrySearch.DataBind()
            RunScript("SetDatePicker();")
            txtFromdate.Value = DateTime.Now.Date.AddDays(-365).ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture())
            txtTodate.Value = DateTime.Now.Date.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture())
            SearchDealthEntry()
        Catch ex As Exception
            _genFunc.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub

    Private Sub SearchDealthEntry()
        Dim frmdate As New DateTime
        Dim todate As New DateTime
        If _genFunc.ConvertToDate(txtFromdate.Value.Trim, frmdate, "dd/MM/yyyy") Then
            _genFunc.ConvertToDate(txtTodate.Value.Trim, todate, "dd/MM/yyyy")
            ' Compares only the day part of `DRD_DATE`, so an entry at any time on the To date is
            ' still included.
            _Filter = _Filter + " trunc(DEATHREGMAST.DRD_DATE) between  to_date('" + _genFunc.GetDateString(frmdate, "dd/MM/yyyy") + "','dd/MM/yyyy') and TO_DATE('" + _genFunc.GetDateString(todate, "dd/MM/yyyy") + "','dd/MM/yyyy')  "
        End If
        ' If the From box fails to parse, `frmdate` stays at `DateTime`'s minimum value and this
        ' check does not trigger.
        If frmdate > todate Then
            RunScript(" ShowError('Warning', 'To date must be greater than From date');")
            rptDeathEntrySearch.DataSource = dt
            rptDeathEntrySearch.DataBind()
            txtTodate.Focus()
            Exit Sub
        End If

        If txtPatientidSearch.Value.Trim.Length > 0 Then
            ptno = txtPatientidSearch.Value
            ' The normalized patient number is written back to the box, so the user sees the form
            ' that was actually searched.
            ptno = New PatientBLL().PatientNumberConvert(ptno.Trim)
            txtPatientidSearch.Value = ptno
            ' Doubling single quotes keeps the value inside the SQL string literal.
            _Filter = _Filter + " AND   DEATHREGMAST.PT_NO = '" + ptno.Replace("'", "''") + "'"
        End If

        ' `AndAlso` binds tighter than `Or`, so the `From` value is passed through for MD, MRDICD
        ' or CA, and an empty source is used otherwise.
        If Request.Item("From") <> Nothing AndAlso (Request.Item("From") = "MD" Or Request.Item("From") = "MRDICD") = True Or Request.Item("From") = "CA" Then
            dt = _ipAdmissionBLL.SerachDeathEntry(Request.Item("From").ToString(), _Filter)
        Else
            dt = _ipAdmissionBLL.SerachDeathEntry("", _Filter)
        End If

        If dt.Rows.Count > 0 Then
            rptDeathEntrySearch.DataSource = dt
            rptDeathEntrySearch.DataBind()
        Else
            RunScript("ShowError('Warning','No data found ');")
            rptDeathEntrySearch.DataSource = Nothing
            rptDeathEntrySearch.DataBind()
        End If
    End Sub

    Private Sub RunScript(ByVal Script As String)
        ' The key combines a timestamp with a random number, so two scripts registered in the same
        ' request usually get different keys and both run instead of the second being ignored as a
        ' duplicate.
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType, DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub
End Class
