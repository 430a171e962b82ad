Imports System.Runtime.InteropServices

Partial Class PaperSearch
    Inherits System.Windows.Forms.Form

    Private fontPtr As IntPtr

    ''' <summary>
    ''' Hands the embedded MoshYekan font bytes to pfc through a block of unmanaged memory, so the
    ''' interface can use the font without it being installed. pfc reads that memory as long as
    ''' it lives, so both are released when the form closes.
    ''' </summary>
    Public Sub InitMoshYekanFont()
        Dim fontData() As Byte
        ' The allocation, the copy and the registration all use this one length, so the unmanaged
        ' block holds exactly the resource bytes with no padding.
        Dim fontLength As Integer = My.Resources.MoshYekan.Length
        fontData = My.Resources.MoshYekan
        ' AddMemoryFont takes a pointer rather than a managed array, so the bytes are copied into
        ' unmanaged memory that the garbage collector will not move.
        fontPtr = Marshal.AllocCoTaskMem(fontLength)
        Marshal.Copy(fontData, 0, fontPtr, fontLength)
        ' The length passed here must equal the number of bytes copied, or pfc would be handed
        ' only part of the font data.
        pfc.AddMemoryFont(fontPtr, fontLength)
        RefreshFontMap(pfc)
    End Sub

    Private Sub PaperSearch_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        pfc.Dispose()
        Marshal.FreeCoTaskMem(fontPtr)
    End Sub
End Class
