' A search page that lists trade calendar rows in a paged grid, filtered by a date range, an
' optional system ID and an optional product. On first load, a query string value shaped as month
' "s" year fills both date boxes. A search runs only after ValidateDate accepts both dates. Paging
' re-runs the same query from the current box values. Event handlers catch their own errors and
' show them through MessageBox instead of letting them propagate.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.HttpRequest
Imports System.Web
Imports Pelravia.UserControls
Imports Pelravia.Bank


Public Partial Class MilestoneTradeFinanceView
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            SetSearchDate()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub SetSearchDate()
        Try
            If Not IsPostBack Then

                ' Only the first query string value is read, whatever its key; it must hold month
                ' and year separated by "s".
                If Request.QueryString.Count > 0 AndAlso Not Request.QueryString(0) Is Nothing Then

                    ' The From date is the first day of the given month, written as
                    ' day/month/year, e.g. "3s2024" gives "1/3/2024".
                    Dim pFromDate As String = String.Format("{0}/{1}/{2}", "1", Request.QueryString(0).Split("s")(0), Request.QueryString(0).Split("s")(1))

                    ' Jumps two months ahead and rolls past December, e.g. "11s2024" gives month
                    ' 13, which becomes 1 with year 2025.
                    Dim pMonth As Integer = CInt(Request.QueryString(0).Split("s")(0)) + 2
                    Dim pYear As Integer = Request.QueryString(0).Split("s")(1)

                    If pMonth > 12 Then
                        pMonth = pMonth - 12
                        pYear = pYear + 1
                    End If

                    ' The string is built in month/day/year order.
                    Dim pFirstDate As Date = String.Format("{0}/01/{1}", pMonth, pYear)
                    Dim pEndDate As New Date
                    ' pFirstDate is already day 1, so the first AddDays step moves nothing; adding
                    ' a month and stepping back one day lands on the month's last day, e.g.
                    ' "3s2024" gives 31/5/2024.
                    pEndDate = pFirstDate.Date.AddDays(-(pFirstDate.Day - 1)).AddMonths(1).AddDays(-1)
                    ' Written as unpadded day/month/year, the same layout ValidateDate and the
                    ' search split on "/".
                    Dim pToDate As String = pEndDate.Day.ToString + "/" + pEndDate.Month.ToString + "/" + pEndDate.Year.ToString

                    uxFromDate.Text = pFromDate
                    uxToDate.Text = pToDate


                End If

            End If
        Catch ex As Exception
            Throw

        End Try
    End Sub

    Private Sub LoadMilestoneViewTradeCalendar()
        Dim pAdDataAccessOptions As New AdDataAccessOptions
        Dim pParameterList As New Dictionary(Of String, Object)
        Dim pFromDate As String
        Dim pToDate As String
        Dim pDataset As DataSet = New DataSet

        Try
            ' Swaps the day/month/year input into month/day/year for the procedure, e.g.
            ' "31/5/2024" becomes "5/31/2024"; an empty box leaves the value Nothing.
            If uxFromDate.Text.Trim <> "" Then pFromDate = String.Format("{0}/{1}/{2}", uxFromDate.Text.Split("/")(1), uxFromDate.Text.Split("/")(0), uxFromDate.Text.Split("/")(2))
            If uxToDate.Text.Trim <> "" Then pToDate = String.Format("{0}/{1}/{2}", uxToDate.Text.Split("/")(1), uxToDate.Text.Split("/")(0), uxToDate.Text.Split("/")(2))
            ' Optional filters are sent only when set: a blank system ID is skipped, and product
            ' "0" means no product filter.
            If Not String.IsNullOrEmpty(uxSystemID.Text.Trim()) Then pParameterList.Add("@p_applicationId", CInt(uxSystemID.Text.Trim()))

            If (Not uxProduct.SelectedValue = "0") Then pParameterList.Add("@p_productCode", uxProduct.SelectedValue)

            pParameterList.Add("@p_FromDate", pFromDate)
            pParameterList.Add("@p_ToDate", pToDate)

            pDataset = AdDataAccessComponent.Execute("pr_hd_GetStdViewTradeCalendar", pParameterList, SessionHelper.BranchConnectionStringName)

            ' An empty result is still bound so the grid clears, and the user is then told no
            ' records matched.
            If Not (pDataset Is Nothing) Then
                If pDataset.Tables(0).Rows.Count > 0 Then

                    uxMilestoneTradeGrid.DataSource = pDataset
                    uxMilestoneTradeGrid.DataBind()

                Else
                    uxMilestoneTradeGrid.DataSource = pDataset
                    uxMilestoneTradeGrid.DataBind()
                    MessageBox.Show("Record does not exists.")
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Protected Sub uxSearch_Click(sender As Object, e As EventArgs) Handles uxSearch.Click
        Try
            ' When validation fails, ValidateDate has already shown its warning, so only the grid
            ' is emptied.
            If ValidateDate() Then
                LoadMilestoneViewTradeCalendar()
            Else
                uxMilestoneTradeGrid.DataSource = Nothing
                uxMilestoneTradeGrid.DataBind()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Protected Sub uxMilestoneTradeGrid_PageIndexChanging(sender As Object, e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles uxMilestoneTradeGrid.PageIndexChanging
        Try
            ' The new page index must be set before rebinding, or the grid would show the old page
            ' again.
            uxMilestoneTradeGrid.PageIndex = e.NewPageIndex
            LoadMilestoneViewTradeCalendar()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Protected Sub uxClear_Click(sender As Object, e As System.EventArgs) Handles uxClear.Click
        Try
            uxSystemID.Text = ""
            uxToDate.Text = ""
            uxFromDate.Text = ""
            uxProduct.SelectedValue = "0"
            uxMilestoneTradeGrid.DataSource = Nothing
            uxMilestoneTradeGrid.DataBind()
            MessageBox.Show(String.Empty)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Empty boxes return False at once with their own warning. Otherwise both dates are parsed as
    ''' day/month/year, and any split or CDate failure falls into the Catch, whose message names the
    ''' field held in pDateField.
    ''' </summary>
    Private Function ValidateDate() As Boolean

        Dim pToDate As Date
        Dim pFromDate As Date

        Dim pIsValid As Boolean = True
        Dim pDateField As String = ""

        Try
            If uxFromDate.Text.Trim = "" Then
                pIsValid = False
                MessageBox.Show("Enter From Date", MessageBox.eMessageType.Warning)
                Return False
            End If

            If uxToDate.Text.Trim = "" Then
                pIsValid = False
                MessageBox.Show("Enter To Date", MessageBox.eMessageType.Warning)
                Return False
            End If

            If (uxFromDate.Text.Trim <> "") Then
                ' pDateField records which field is being parsed, so the format message names it if
                ' CDate fails.
                pDateField = "From"
                pFromDate = CDate(String.Format("{0}/{1}/{2}", uxFromDate.Text.Split("/")(1), uxFromDate.Text.Split("/")(0), uxFromDate.Text.Split("/")(2)))
            End If

            If (uxToDate.Text.Trim <> "") Then
                pDateField = "To"
                pToDate = CDate(String.Format("{0}/{1}/{2}", uxToDate.Text.Split("/")(1), uxToDate.Text.Split("/")(0), uxToDate.Text.Split("/")(2)))
            End If

            ' Equal dates pass, so a single-day range is allowed.
            If (pToDate < pFromDate) Then
                pIsValid = False
                MessageBox.Show("To Date should be greater  than From Date", MessageBox.eMessageType.Warning)
            End If
        Catch ex As Exception
            pIsValid = False
            MessageBox.Show("Enter " & pDateField & " Date in proper  format(DD/MM/YYYY)", MessageBox.eMessageType.Warning)

        End Try
        ValidateDate = pIsValid
    End Function


End Class
