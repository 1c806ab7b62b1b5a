' The About dialog centres itself over the startup form on load and fills its labels with the
' name, version, credits, OS name and physical memory figures. The OK button only closes the form,
' and the Closed handler then blanks the labels and disposes it.
Option Strict Off
Option Explicit On

Public Class AboutBox

	Private SysInfo As modWindows.SYSTEM_INFO
	Private SysMem As modWindows.TMemoryStatus '****Shows amount of physical and virtual memory****
	
    Private Sub Cmd_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_OK.Click
        Close()
    End Sub
    Private Sub AboutBox_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        ' Integer division centres the dialog on the startup form. For example, Left 100, startup
        ' width 800 and dialog width 400 give 100 + 400 \ 2 = 300; a wider dialog gets a left edge
        ' left of the startup form.
        Me.Left = frmStartup.DefInstance.Left + (frmStartup.DefInstance.Width - Me.Width) \ 2
        Me.Top = frmStartup.DefInstance.Top + (frmStartup.DefInstance.Height - Me.Height) \ 2
        lblFEDFAA.Text = "DORRERO"
        lblVersion.Text = "V 1.204"
        ' The doubled && shows as one ampersand, because a single & in label text marks a
        ' mnemonic.
        S = "Airport pavement design based on 3D finite element analysis for rigid "
        S = S & "pavements and overlays, and layered elastic theory for flexible pavements "
        S = S & "and overlays. This program was prepared by Example Contractor Inc. under contract to "
        S = S & "the Example Agency Research Campus, Pavement Engineering R&&D Group. "
        S = S & "This program includes implementation of layered elastic based design "
        S = S & "procedures developed by the U.S. Army Corps of Engineers, Waterways "
        S = S & "Experiment Station, under Example Agency sponsorship. This program includes "
        S = S & "implementation of finite element programs NIKE3D and INGRID, originally "
        S = S & "developed by the U.S. Dept. of Energy, Lawrence Livermore National "
        S = S & "Laboratory, and modified by the Example Agency. " & NL2
        S = S & "Questions and comments regarding the program should be directed to the Manager, "
        S = S & "Pavement Engineering R&&D Group, Code 100, Example Agency Research Campus, "
        S = S & "100 Example Road, Exampletown, EX 00000. "
        lblCredits.Text = S
        S = "Operating System:" & NL & "Total Physical Memory:" & NL
        S = S & "Free Physical Memory:"
        lblSystem.Text = S
        S = My.Computer.Info.OSFullName & NL
        ' "0,000,000" always pads to seven digits, so 512000 shows as "0,512,000". "#,000,000"
        ' pads to six, so 5000 shows as "005,000".
        S = S & My.Computer.Info.TotalPhysicalMemory.ToString("0,000,000") & NL & My.Computer.Info.AvailablePhysicalMemory.ToString("#,000,000")
        lblSystemValues.Text = S
    End Sub

    ''' <summary>
    ''' This runs after Close, so the form is disposed whichever way it closes.
    ''' </summary>
    Private Sub AboutBox_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
        lblFEDFAA.Text = ""
        lblVersion.Text = ""
        lblCredits.Text = ""
        lblSystem.Text = ""
        lblSystemValues.Text = ""
        Me.Refresh()
        Dispose()
    End Sub
End Class
