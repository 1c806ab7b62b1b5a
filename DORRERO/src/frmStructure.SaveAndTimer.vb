' Compares the form's working pavement structure against the saved job copy for the current
' section, asks whether to keep any changes, and then either copies the working values into the
' job arrays and writes the job file or restores the working values from those arrays. It also
' drives an elapsed-time readout on the status label. Other code sets ETimeMessage to a start or
' stop message and enables the timer through tmrElapsedSet. Each tick acts on that message once,
' tracks ETimeRunning between start and stop, and the stop branch disables the timer itself.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmStructure
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' True only between the tick that handles a start message and the tick that handles a stop
    ''' message; while true, each tick refreshes the elapsed time.
    ''' </summary>
    Private ETimeRunning As Boolean

    ''' <summary>
    ''' YNC returns vbYes, vbNo or vbCancel when a change is found; when nothing changed it is left
    ''' as the caller passed it.
    ''' </summary>
    Private Sub QuerySave(ByRef YNC As Short)
        Try
            Dim LayerNo As Short

            StrDataChanged = False
            ' A different layer count is a change by itself, so the per-layer comparison runs only
            ' when both sides have the same number of layers.
            If NPLayers <> jobNPLayers(ISect) Then
                StrDataChanged = True
            Else
                If Life <> jobLife(ISect) Then StrDataChanged = True
                If jobSCIB(ISect) <> SCIB Then StrDataChanged = True
                If jobLifeExistPCC(ISect) <> LifeExistPCC Then StrDataChanged = True
                For LayerNo = 1 To NPLayers - 1
                    ' The differences in thickness, modulus, RCon and LCode are added into Temp,
                    ' and any non-zero total marks the structure as changed.
                    Temp = Thick(LayerNo) - jobThick(ISect, LayerNo)
                    S = LayerType(LCode(LayerNo))
                    ' For "Ag Crushed" and "Ag Uncrushed" layers the modulus is left out of the
                    ' comparison.
                    If S <> "Ag Crushed" And S <> "Ag Uncrushed" Then _
                    Temp = Temp + Modulus(LayerNo) - jobModulus(ISect, LayerNo)
                    Temp = Temp + RCon(LayerNo) - jobRCon(ISect, LayerNo) + LCode(LayerNo) - jobLCode(ISect, LayerNo)
                    If Temp <> 0 Then StrDataChanged = True
                    If StrDataChanged Then Exit For
                Next LayerNo
                If Not StrDataChanged Then 'if any changes before, dont check again, already found a change in the structure data
                    'check last layer, modulus is Rigid Flex or Modulus of failure respect the to old flag
                    LayerNo = NPLayers
                    Temp = Modulus(LayerNo) - jobModulus(ISect, LayerNo)
                    Temp = Temp + RCon(LayerNo) - jobRCon(ISect, LayerNo) + LCode(LayerNo) - jobLCode(ISect, LayerNo)
                    If Temp <> 0 Then StrDataChanged = True
                End If
            End If
            If StrDataChanged Then
                S = "The data for the current pavement structure has changed." + NL2
                S = S + "Do you want to save the new data in section " + SectName + "?" + NL2
                S = S + "All the changes will be lost if not saved."
                ' In demo state there is no prompt, and the answer is taken as No, so the edits
                ' are discarded.
                If DemoState Then
                    YNC = vbNo
                Else
                    YNC = MsgBoxDQ(S, MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, "Saving Structure Data")
                End If
                ' Cancel leaves both the working values and the job values as they were.
                If YNC = vbCancel Then Exit Sub
                ' Job "Samples" cannot be saved, so a Yes is turned into No and the working values
                ' are reverted below.
                If JobName = "Samples" And YNC = vbYes Then
                    S = "Job Samples is part of the system." + NL
                    S = S + "Changes cannot be saved." + NL2
                    Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Saving Structure Data")
                    YNC = vbNo
                End If
                If YNC = vbYes Then
                    jobDesigned(ISect) = Designed
                    jobCDFAsp(ISect) = CDFAsp
                    jobSCIB(ISect) = SCIB
                    jobLifeExistPCC(ISect) = LifeExistPCC
                    jobLife(ISect) = Life
                    jobNPLayers(ISect) = NPLayers
                    ' Only layers 1 to NPLayers are copied; job slots above the new layer count
                    ' keep their earlier values.
                    For LayerNo = 1 To NPLayers
                        jobThick(ISect, LayerNo) = Thick(LayerNo)
                        jobModulus(ISect, LayerNo) = Modulus(LayerNo)
                        jobRCon(ISect, LayerNo) = RCon(LayerNo)
                        jobLCode(ISect, LayerNo) = LCode(LayerNo)
                    Next LayerNo
                    WriteJobFileXML()
                End If
                If YNC = vbNo Then
                    Designed = jobDesigned(ISect)
                    CDFAsp = jobCDFAsp(ISect)
                    SCIB = jobSCIB(ISect)
                    LifeExistPCC = jobLifeExistPCC(ISect)
                    Life = jobLife(ISect)
                    ' NPLayers is restored first so that the loop runs over the saved layer count.
                    NPLayers = jobNPLayers(ISect)
                    For LayerNo = 1 To NPLayers
                        Thick(LayerNo) = jobThick(ISect, LayerNo)
                        Modulus(LayerNo) = jobModulus(ISect, LayerNo)
                        RCon(LayerNo) = jobRCon(ISect, LayerNo)
                        LCode(LayerNo) = jobLCode(ISect, LayerNo)
                    Next LayerNo
                End If
            End If
        Catch ex As Exception
            ' Errors are shown in a message box with the stack trace and are not rethrown.
            Dim ErrString As String = ex.Message & Environment.NewLine & Environment.NewLine
            ErrString += ex.StackTrace & Environment.NewLine & Environment.NewLine
            MsgBox(ErrString)
        End Try

    End Sub

    Private Sub tmrElapsed_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrElapsed.Tick
        Try

            ' This is an elapsed time timer on Life, Design, Batch, or Runing State when the Status Bar is visible
            ' otherwise it does not serve any purpose. The main idea is that we cannot afford to run a timer
            ' unit neeed, because then the other functions will stop. Timer events are executed on the same
            ' thread as the main program.

            If (ETimeMessage = "ETimeStart") Then
                ' Timer Tick Started at ETimeMessage
                ETimeMessage = ""
                ETimeRunning = True
                StartTime = 0.1
                S = VB6.Format(StartTime, "hh:mm:ss")
                ETimeMsgState = "Design Running"
                ' Life overrides Design and Batch overrides both, so a batch run with
                ' LifeComputation set shows "Batch Running".
                If LifeComputation Or LifeFinished Then
                    ETimeMsgState = "Life Running"
                End If
                If BatchRunning Then
                    ETimeMsgState = "Batch Running"
                End If
                ' Initialize ETime to Starting Tick
                StartTime = TimeOfDay.ToOADate()
                lblStatusCaption = ETimeMsgState + NL + VB6.Format(0, "hh:mm:ss")
                lblStatus.Text = lblStatusCaption

            ElseIf (ETimeMessage = "ETimeStop") Then
                ' Stopping the Timer
                ETimeMessage = ""
                If ETimeMsgState = "Batch Running" Then
                    ' if is a batch process that is runing, then should show 'Batch Stopped'
                    ETimeMsgState = "Batch Stopped"
                Else
                    ETimeMsgState = "Design Stopped"
                End If
                ' This check comes after the batch check, so on stop "Life Stopped" overrides
                ' "Batch Stopped", the reverse of the priority used at start.
                If LifeComputation Or LifeFinished Then
                    ETimeMsgState = "Life Stopped"
                End If
                lblStatusCaption = ETimeMsgState + NL + LPad(5, VB6.Format(ETimemsecs, "0.00"))
                ' RunTimeSelected is divided by 1000 for display; 2500 shows as 2.50.
                lblStatusCaption = lblStatusCaption + "; " + LPad(5, VB6.Format(RunTimeSelected / 1000.0F, "0.00"))
                lblStatus.Text = lblStatusCaption
                ' Clearing ETimeRunning stops the elapsed-time branch until the next start message.
                ETimeRunning = False
                Call tmrElapsedSet(False)

            ElseIf ETimeRunning Then
                ' Execute Elpased Time every second.
                S = VB6.Format(Date.FromOADate(TimeOfDay.ToOADate - StartTime), "hh:mm:ss")
                ' The label is written only when the shown second changes, so extra ticks within
                ' the same second do not redraw it.
                If S <> ETime Then
                    ' Show new Elapsed Time
                    ETime = S
                    lblStatusCaption = ETimeMsgState + NL + S
                    lblStatus.Text = lblStatusCaption
                End If
            End If
            ' Lets pending window messages run, since the timer shares the thread with the
            ' computations.
            System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception
            Dim ErrString As String = ex.Message & Environment.NewLine & Environment.NewLine
            ErrString += ex.StackTrace & Environment.NewLine & Environment.NewLine
            MsgBox(ErrString)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing ETime ensures that the first running tick always writes the label. ETimeMessage is
    ''' not touched here, so enabling the timer without setting the start message first gives ticks
    ''' that do nothing but call DoEvents.
    ''' </summary>
    Public Sub tmrElapsedSet(ByRef Settmr As Boolean)
        Try
            ETimeMsgState = ""
            ETime = ""
            If Settmr Then
                tmrElapsed.Enabled = True
            Else
                ' Do not show Elapased Time on the StatusBar
                tmrElapsed.Enabled = False
            End If
        Catch ex As Exception
            Dim ErrString As String = ex.Message & Environment.NewLine & Environment.NewLine
            ErrString += ex.StackTrace & Environment.NewLine & Environment.NewLine
            MsgBox(ErrString)
        End Try
    End Sub


End Class
