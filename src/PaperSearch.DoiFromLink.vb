' Runs when the background worker that fetches a DOI from a link finishes: on success it starts
' the Crossref metadata worker, and otherwise it builds a Persian error message from the result
' string and passes it to subEnableSearchError with a "Retry" option.
Imports System.Threading.Thread
Imports System.Text.Encoding
Imports System.Web


Partial Public Class PaperSearch
    Inherits System.Windows.Forms.Form

    Private Sub bgwFetchDOIUsingLink_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwFetchDOIUsingLink.RunWorkerCompleted
        ' A "Cancelled" result returns before the status label or any error display is touched.
        If e.Result = "Cancelled" Then Exit Sub
        Dim strError As String = String.Empty
        If e.Result = "Success" Then
            lblSearchLog.Text = "بررسی امکان استخراج اطلاعات فایل ..."
            ' The IsBusy check keeps RunWorkerAsync from being called on a metadata worker that is
            ' still running, since it would throw.
            If Not bgwFetchMetaDataUsingCrossref.IsBusy Then bgwFetchMetaDataUsingCrossref.RunWorkerAsync()

        ElseIf e.Result = "Error 1" Then
            strError &= "متاسفانه لینک وارد شده در حال حاضر در دسترس نمی‌باشد " & Environment.NewLine & "لطفاً از وصل بودن اینترنت مطمئن شده و دوباره امتحان کنید."
            subEnableSearchError(strError, "BadURL", True, "Retry")
        ElseIf e.Result = "Error 2" Then
            strError &= "این سایت پشتیبانی می‌شود اما لینک به درستی وارد نشده است. " & Environment.NewLine & "لطفاً لینک صفحه‌ای را وارد نمایید که شامل عنوان و چکیده‌ی مقاله باشد و یا از شناسه‌ی DOI برای یک جستجوی بهتر و سریع‌تر استفاده نمایید."
            ' Unlike "Error 1", this uses the "ValidPublisherButBadURL" key, which separates a
            ' supported site with the wrong page from a link that cannot be reached.
            subEnableSearchError(strError, "ValidPublisherButBadURL", True, "Retry")
        Else
            ' Any other result string falls here, with a generic message and the "BadURL" key.
            strError &= "متاسفانه خطایی رخ داده است !!" & vbCrLf
            strError &= "لطفاً دوباره امتحان کنید." & vbCrLf
            subEnableSearchError(strError, "BadURL", True, "Retry")
        End If
    End Sub


End Class
