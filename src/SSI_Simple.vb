' Polls two absolute encoders on an SSI card and shows their multi-turn and single-turn readings
' in four text boxes. Loading the form initialises the card, primes the previous-presence flags
' and starts both encoder channels. After that, Timer1 and the Config button call UpdateDialog,
' which compares each channel's present flag with its value from the last pass. A new connection
' triggers auto-configuration, a resolution read and a channel start; a lost connection stops the
' channel and clears its encoder type. Every driver call returns a byte error code, which
' ShowError turns into a message box.
Option Strict Off
Option Explicit On
Friend Class SSI_Simple
	Inherits System.Windows.Forms.Form
	'**********************************************
	'*  SSI_MultiEncoder Software Example
	'*
	'*  This example demonstrates access to two SSI
	'*  absolute encoders using the SSI510.dll
	'*
	'*  Contents:    VB6 example form
	'*
	'**********************************************
	
	Private Declare Function GetTickCount Lib "kernel32" (  ) As Integer
	
	' Status flags
	
	Private m_Init As Boolean
	''' <summary>
	''' Presence seen on the previous UpdateDialog pass, compared with m_Present1/2 to detect
	''' connect and disconnect edges. Load and Config store the inverse of the current presence
	''' here, so the first pass always takes one of the two edge branches.
	''' </summary>
	Private m_PresentOld2 As Boolean
	Private m_PresentOld1 As Boolean
	Private m_Present2 As Boolean
	Private m_Present1 As Boolean
	''' <summary>
	''' Re-entry guard for UpdateDialog. MsgBox in ShowError runs a modal message loop in which
	''' Timer1 ticks still arrive, and this flag makes those nested calls return at once.
	''' </summary>
	Private m_UpdateRunning As Boolean
	Private m_GotValueEncoder2 As Boolean
	Private m_GotValueEncoder1 As Boolean
	''' <summary>
	''' Filled by SSIGetResolution after auto-configuration. An MT count of zero makes UpdateDialog
	''' leave that channel's multi-turn box blank.
	''' </summary>
	Private m_ResolutionEncoder2 As Hardware.SSIBits
	Private m_ResolutionEncoder1 As Hardware.SSIBits
	Private m_ActualValueEncoder2 As Hardware.SSIValue
	Private m_ActualValueEncoder1 As Hardware.SSIValue
	''' <summary>
	''' Receive buffers of 8192 elements (upper bound 8191), matching the count passed to
	''' SSIGetSSIValues. Only the last entry returned is displayed.
	''' </summary>
	Private m_Encoder2Values(8191) As Hardware.SSIValue
	Private m_Encoder1Values(8191) As Hardware.SSIValue
	
	Private Sub ButtonClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonClose.Click
		Me.Close()
	End Sub

	' Configure encoder if not detected previously
	Private Sub ButtonConfig_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonConfig.Click
		Dim Status As Byte
		Dim ErrorCode As Byte
		
		' Without a successful SSIInit, nothing is sent to the card.
		If m_Init Then
			
			ErrorCode = Hardware.SSIConfEncoder(0)
			If ErrorCode <> 0 Then
				ShowError(ErrorCode)
			End If
			
			' Clearing both flag pairs and then priming the old flags from the status makes the
			' UpdateDialog call at the end re-run the connect or disconnect handling for each
			' channel, as at form load.
			m_PresentOld1 = False
			m_PresentOld2 = False
			m_Present1 = False
			m_Present2 = False
			
			' Get initial status
			ErrorCode = Hardware.SSIGetStatus(1, Status)
			If ErrorCode <> 0 Then
				ShowError(ErrorCode)
			Else
				If (Status And Hardware.PRESENT) <> 0 Then
					m_PresentOld1 = False
				Else
					m_PresentOld1 = True
				End If
			End If
			
			ErrorCode = Hardware.SSIGetStatus(2, Status)
			If ErrorCode <> 0 Then
				ShowError(ErrorCode)
			Else
				If (Status And Hardware.PRESENT) <> 0 Then
					m_PresentOld2 = False
				Else
					m_PresentOld2 = True
				End If
			End If
			
			' Both channel bits are OR-ed into one mask. SSI_ERR_DEVICERUNNING is not reported,
			' since the channel is then already running.
			ErrorCode = Hardware.SSIStart(Hardware.EncoderNr1 Or Hardware.EncoderNr2)
			If ErrorCode <> 0 And ErrorCode <> Hardware.SSI_ERR_DEVICERUNNING Then
				ShowError(ErrorCode)
			End If
			
			UpdateDialog()
		End If
	End Sub
	
	''' <summary>
	''' Busy-waits on the system tick counter until the given milliseconds have passed, without
	''' processing messages, so the form is frozen meanwhile. Example: Now = 5000 and Milliseconds =
	''' 200 loop until T reaches 5200.
	''' </summary>
	Private Sub Wait(ByRef Milliseconds As Integer)
		Dim Now As Integer
		Dim T As Integer
		
		Now = GetTickCount()
		Do 
			T = GetTickCount()
		Loop While T - Now < Milliseconds
	End Sub
	
	''' <summary>
	''' Codes with no case here (0 and anything above 20) show nothing.
	''' </summary>
	Private Sub ShowError(ByRef ErrorCode As Byte)
		' Each listed driver code maps to one critical message box. The box is modal, so the
		' caller continues only after it is dismissed.
		Select Case ErrorCode
			Case Hardware.SSI_ERR_ALREADYOPEN
				MsgBox("Driver already open!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
			Case Hardware.SSI_ERR_NOTOPEN
				MsgBox("Driver not open!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
			Case Hardware.SSI_ERR_NOCARD
				MsgBox("No SSI-card found!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
			Case Hardware.SSI_ERR_NOADDRESS
				MsgBox("Wrong address!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
			Case Hardware.SSI_ERR_NOVALUE
				MsgBox("Missing Value!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
			Case Hardware.SSI_ERR_WRONGMODE
				MsgBox("Wrong mode!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
			Case Hardware.SSI_ERR_DRIVERNOTFOUND
				MsgBox("Driver not found!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
			Case Hardware.SSI_ERR_INTERNALERROR
				MsgBox("Internal error!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
			Case Hardware.SSI_ERR_FUNCDISABLED
				MsgBox("Function disabled!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
			Case Hardware.SSI_ERR_WRONGVALUE
				MsgBox("Wrong value!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
			Case Hardware.SSI_ERR_DEVICERUNNING
				MsgBox("Device always running!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
			Case Hardware.SSI_ERR_DEVICESTOPPED
				MsgBox("Device not running!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
			Case Hardware.SSI_ERR_NOTPRESENT
				MsgBox("Encoder not present!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
			Case Hardware.SSI_ERR_NOTSUPPORTED
				MsgBox("Function not supported for this type of encoder!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
			Case Hardware.SSI_ERR_NOENCODER
				MsgBox("No encoder!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
			Case Hardware.SSI_ERR_TOMANY
				MsgBox("Too many encoders used for this function!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
			Case Hardware.SSI_ERR_TIMEOUT
				MsgBox("Function terminates with timeout!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
			Case Hardware.SSI_ERR_FUNCTIONFAIL
				MsgBox("Function failed!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
			Case Hardware.SSI_ERR_IMPOSSIBLE
				MsgBox("Function impossible!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
			Case Hardware.SSI_ERR_NOTPOSSIBLE
				MsgBox("Value not possible!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
		End Select
	End Sub
	
	' Read absolute values from card/encoders
	' and show it on the form
	' called every 200 msec
	Private Sub UpdateDialog()
		Dim Entries As Integer
		Dim Status As Byte
		Dim ErrorCode As Byte
		Dim EncoderType As Short
		
		If Not m_UpdateRunning Then
			
			m_UpdateRunning = True
			
			If m_Init Then
				
				' Get encoder status
				
				ErrorCode = Hardware.SSIGetStatus(1, Status)
				If ErrorCode <> 0 Then
					ShowError(ErrorCode)
				Else
					If (Status And Hardware.PRESENT) <> 0 Then
						m_Present1 = True
					Else
						m_Present1 = False
					End If
					
					' Encoder now connected?
					If m_Present1 And Not m_PresentOld1 Then
						
						' This placeholder text stays until a read returns at least one entry.
						EditMt1.Text = "No value"
						EditSt1.Text = "Config trigger"
						
						m_GotValueEncoder1 = False
						
						
						' The type query gates auto-configuration: any other error skips
						' configuration and start. The channel then stays unconfigured until its
						' presence drops and returns, or Config is pressed, because the old flag
						' is updated regardless.
						ErrorCode = Hardware.SSIGetEncoderType(1, EncoderType)
						' Code 15 (no encoder type set yet) still goes on to auto-configuration.
						If ErrorCode <> 0 And ErrorCode <> Hardware.SSI_ERR_NOENCODER Then
							ShowError(ErrorCode)
						Else
							' Configure parameters and reset if
							' connection flag changed
							ErrorCode = Hardware.SSIAutoConf(1)
							If ErrorCode <> 0 Then
								ShowError(ErrorCode)
							End If
							
							' Give extra time to find new connection parameters
							' in case of MTX extender is used
							Wait(200)
							
							ErrorCode = Hardware.SSIGetResolution(1, m_ResolutionEncoder1)
							If ErrorCode <> 0 Then
								ShowError(ErrorCode)
							End If
							
							' Started on its own after configuration; a channel that is already
							' running is tolerated.
							ErrorCode = Hardware.SSIStart(1)
							If ErrorCode <> 0 And ErrorCode <> Hardware.SSI_ERR_DEVICERUNNING Then
								ShowError(ErrorCode)
							End If
						End If
					End If
					
					If m_Present1 Then
						' Connected, get values
						ErrorCode = Hardware.SSIGetSSIValues(1, m_Encoder1Values(0), 8192, Entries)
						If ErrorCode <> 0 Then
							ShowError(ErrorCode)
						Else
							If Entries > 0 Then
								
								m_ActualValueEncoder1.MT = m_Encoder1Values(Entries - 1).MT
								m_ActualValueEncoder1.ST = m_Encoder1Values(Entries - 1).ST
								
								m_GotValueEncoder1 = True
								
								If m_ResolutionEncoder1.MT = 0 Then
									EditMt1.Text = ""
								Else
									EditMt1.Text = Str(m_ActualValueEncoder1.MT)
								End If
								
								EditSt1.Text = Str(m_ActualValueEncoder1.ST)
							End If
						End If
					Else
						' Not connected
						If Not m_Present1 And m_PresentOld1 Then
							
							' Runs only on the present-to-absent edge, so a channel that stays
							' unplugged is stopped once rather than on every tick.
							ErrorCode = Hardware.SSIStop(1)
							If ErrorCode <> 0 Then
								ShowError(ErrorCode)
							End If
							
							ErrorCode = Hardware.SSISetEncoderType(1, Hardware.NO_ENCODER)
							If ErrorCode <> 0 Then
								ShowError(ErrorCode)
							End If
							
							EditMt1.Text = "No"
							EditSt1.Text = "encoder!"
						End If
					End If ' check connections
				End If ' Check status
				
				' Recorded even when the status read failed; m_Present1 then keeps its previous
				' value, so no edge is seen on the next pass.
				m_PresentOld1 = m_Present1
				
				
				' Get encoder status
				
				ErrorCode = Hardware.SSIGetStatus(2, Status)
				' Channel 2 repeats the channel 1 sequence with its own flags, buffer, resolution
				' and text boxes.
				If ErrorCode <> 0 Then
					ShowError(ErrorCode)
				Else
					If (Status And Hardware.PRESENT) <> 0 Then
						m_Present2 = True
					Else
						m_Present2 = False
					End If
					
					' Encoder now connected?
					If m_Present2 And Not m_PresentOld2 Then
						
						EditMt2.Text = "No value"
						EditSt2.Text = "Config trigger"
						
						m_GotValueEncoder2 = False
						
						
						ErrorCode = Hardware.SSIGetEncoderType(2, EncoderType)
						If ErrorCode <> 0 And ErrorCode <> Hardware.SSI_ERR_NOENCODER Then
							ShowError(ErrorCode)
						Else
							' Configure parameters and reset if
							' connection flag changed
							ErrorCode = Hardware.SSIAutoConf(2)
							If ErrorCode <> 0 Then
								ShowError(ErrorCode)
							End If
							
							' Give extra time to find new connection parameters
							' in case of MTX extender is used
							Wait(200)
							
							ErrorCode = Hardware.SSIGetResolution(2, m_ResolutionEncoder2)
							If ErrorCode <> 0 Then
								ShowError(ErrorCode)
							End If
							
							ErrorCode = Hardware.SSIStart(2)
							If ErrorCode <> 0 And ErrorCode <> Hardware.SSI_ERR_DEVICERUNNING Then
								ShowError(ErrorCode)
							End If
						End If
					End If
					
					If m_Present2 Then
						' Connected, get values
						ErrorCode = Hardware.SSIGetSSIValues(2, m_Encoder2Values(0), 8192, Entries)
						If ErrorCode <> 0 Then
							ShowError(ErrorCode)
						Else
							If Entries > 0 Then
								
								m_ActualValueEncoder2.MT = m_Encoder2Values(Entries - 1).MT
								m_ActualValueEncoder2.ST = m_Encoder2Values(Entries - 1).ST
								
								m_GotValueEncoder2 = True
								
								If m_ResolutionEncoder2.MT = 0 Then
									EditMt2.Text = ""
								Else
									EditMt2.Text = Str(m_ActualValueEncoder2.MT)
								End If
								
								EditSt2.Text = Str(m_ActualValueEncoder2.ST)
							End If
						End If
					Else
						' Not connected
						If Not m_Present2 And m_PresentOld2 Then
							
							ErrorCode = Hardware.SSIStop(2)
							If ErrorCode <> 0 Then
								ShowError(ErrorCode)
							End If
							
							ErrorCode = Hardware.SSISetEncoderType(2, Hardware.NO_ENCODER)
							If ErrorCode <> 0 Then
								ShowError(ErrorCode)
							End If
							
							EditMt2.Text = "No"
							EditSt2.Text = "encoder!"
						End If
					End If ' check connections
				End If ' Check status
				
				m_PresentOld2 = m_Present2
			Else
				
				' Shown on every pass after a failed init. Config is disabled because
				' ButtonConfig_Click does nothing without m_Init.
				EditMt1.Text = "Init"
				EditMt2.Text = "Init"
				EditSt1.Text = "failed!"
				EditSt2.Text = "failed!"
				ButtonConfig.Enabled = False
			End If
			
			' Released only after both channels are handled, so the next tick can run a full pass.
			m_UpdateRunning = False
		End If
	End Sub
	
	Private Sub SSI_Simple_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim ErrorCode As Byte
		Dim Status As Byte
		
		' Clear all flags
		m_GotValueEncoder1 = False
		m_GotValueEncoder2 = False
		
		m_PresentOld1 = False
		m_PresentOld2 = False
		m_Present1 = False
		m_Present2 = False
		m_ResolutionEncoder1.MT = 0
		m_ResolutionEncoder1.ST = 0
		m_ResolutionEncoder2.MT = 0
		m_ResolutionEncoder2.ST = 0
		
		m_UpdateRunning = False
		
		' Init SSI-card
		
		ErrorCode = Hardware.SSIInit()
		' Set before the result is checked and cleared on failure, so it ends up True only when
		' SSIInit returned 0.
		m_Init = True
		
		If ErrorCode <> 0 Then
			ShowError(ErrorCode)
			m_Init = False
		Else
			
			' Get initial status - encoder 1
			ErrorCode = Hardware.SSIGetStatus(1, Status)
			If ErrorCode <> 0 Then
				ShowError(ErrorCode)
			Else
				' Example: if encoder 1 is plugged in at start, PRESENT is set, so m_PresentOld1 =
				' False and the first UpdateDialog auto-configures it. If it is unplugged, the
				' flag is True, so the first pass stops the channel and shows "No encoder!".
				If (Status And Hardware.PRESENT) <> 0 Then
					m_PresentOld1 = False
				Else
					m_PresentOld1 = True
				End If
			End If
			
			' encoder 2
			ErrorCode = Hardware.SSIGetStatus(2, Status)
			If ErrorCode <> 0 Then
				ShowError(ErrorCode)
			Else
				If (Status And Hardware.PRESENT) <> 0 Then
					m_PresentOld2 = False
				Else
					m_PresentOld2 = True
				End If
			End If
			
			' Start multi-encoder thread
			ErrorCode = Hardware.SSIStart(Hardware.EncoderNr1 Or Hardware.EncoderNr2)
			If ErrorCode <> 0 And ErrorCode <> Hardware.SSI_ERR_DEVICERUNNING Then
				ShowError(ErrorCode)
			End If
		End If
		
		' Start timer
		Timer1.Enabled = True
		' The timer is enabled even after a failed init. The direct call fills the boxes without
		' waiting for the first tick.
		UpdateDialog()
	End Sub
	
	Private Sub SSI_Simple_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		Dim ErrorCode As Byte
		
		' Stopping the timer first keeps ticks from reaching the driver during and after
		' SSIDeInit. Error codes from stop and de-init are assigned but not shown.
		Timer1.Enabled = False
		
		If m_Init Then
			
			ErrorCode = Hardware.SSIStop(Hardware.EncoderNr1 Or Hardware.EncoderNr2)
			
			ErrorCode = Hardware.SSIDeInit()
		End If
	End Sub
	
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		' A tick that arrives while an earlier update is held in a message box returns at once
		' through m_UpdateRunning.
		UpdateDialog()
	End Sub
End Class
