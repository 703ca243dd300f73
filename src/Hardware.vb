' Declares the managed interface to the ERMA_SSI.DLL encoder driver, with named codes for encoder
' masks, status bits, timing, triggers, clock divisors, conversions and errors, two structures for
' results and resolutions, and the driver's functions. Every function returns a Byte status that
' is compared with the SSI_ERR constants, while values read from the driver come back through
' ByRef parameters. The module holds no state of its own, so any required call order lies in the
' driver. The constants are meant to be passed as the arguments whose types they share, such as
' Byte clock divisors to SSISetSSIClock.
Imports System.Runtime.InteropServices

''' <summary>
''' Members of a Module are shared and visible project-wide, so callers use these constants and
''' functions without a Hardware prefix.
''' </summary>
Module Hardware
	'==================================================================================================
	'                                      Hardware version
	'==================================================================================================
	Public Const NO_CARD As Short = &H0S
	Public Const SSI1417 As Short = &H2S
	
	'==================================================================================================
	'                                 Software Language for the driver
	'==================================================================================================
	Public Const LANGUAGE_AUTO As Byte = &H0
	Public Const LANGUAGE_GERMAN As Byte = &H1
	Public Const LANGUAGE_ENGLISH As Byte = &H2
	
	'==================================================================================================
	'                                        Encoder numbers
	'==================================================================================================
	''' <summary>
	''' Each encoder is one bit, so several are combined with Or into the flags taken by the start,
	''' stop, latch and configure calls. Or keeps a repeated encoder harmless, while adding the same
	''' one twice carries into the next encoder's bit, e.g. EncoderNr1 + EncoderNr1 = EncoderNr2.
	''' </summary>
	Public Const EncoderNr1 As Short = &H1S
	Public Const EncoderNr2 As Short = &H2S
	Public Const EncoderNr3 As Short = &H4S
	Public Const EncoderNr4 As Short = &H8S
	Public Const EncoderNr5 As Short = &H10S
	Public Const EncoderNr6 As Short = &H20S
	Public Const EncoderNr7 As Short = &H40S
	Public Const EncoderNr8 As Short = &H80S
	Public Const EncoderNr9 As Short = &H100S
	Public Const EncoderNr10 As Short = &H200S
	Public Const EncoderNr11 As Short = &H400S
	Public Const EncoderNr12 As Short = &H800S
	Public Const EncoderNr13 As Short = &H1000S
	Public Const EncoderNr14 As Short = &H2000S
	Public Const EncoderNr15 As Short = &H4000S
	''' <summary>
	''' &amp;H8000S is the sign bit of a Short, so this value is -32768, and any mask including
	''' encoder 16 is negative; test membership with And rather than comparing with zero or ranges.
	''' </summary>
	Public Const EncoderNr16 As Short = &H8000S
	
	'==================================================================================================
	'                                         Encoder types
	'==================================================================================================
	Public Const NO_ENCODER As Short = &H0S
	''' <summary>
	''' The encoder types are Short values to match the EncoderType parameters of SSIGetEncoderType
	''' and SSISetEncoderType.
	''' </summary>
	Public Const GENERIC_SSI As Short = &H64S
	
	'==================================================================================================
	'                                   Status bits  for encoders
	'==================================================================================================
	''' <summary>
	''' The status byte is a set of bits, so each state is tested with And, e.g. (Status And ZEROED)
	''' &lt;&gt; 0, and one byte can carry several states at once.
	''' </summary>
	Public Const PRESENT As Byte = &H1
	''' <summary>
	''' Bits &amp;H10 and &amp;H40 have no named constant here, so a status carrying them still
	''' tests as zero against every constant in this group.
	''' </summary>
	Public Const STARTED As Byte = &H2
	Public Const STOPPED As Byte = &H4
	Public Const SSIVALUES As Byte = &H20
	Public Const SSIOV As Byte = &H8
	Public Const ZEROED As Byte = &H80
	
	'==================================================================================================
	'                                      Conversion for encoder
	'==================================================================================================
	Public Const NOCONVERSION As Byte = &H0
	''' <summary>
	''' These Byte codes match the Conversion parameter of SSISetConversion and SSIGetConversion.
	''' </summary>
	Public Const CONVGRAY2BIN As Byte = &H1
	
	'==================================================================================================
	'                                       Timer definitions
	'==================================================================================================
	''' <summary>
	''' Each value is &amp;H80 plus the time in microseconds, e.g. 2 us is &amp;H82 (128 + 2) and 63
	''' us is &amp;HBF (128 + 63). The low six bits hold the time, so 63 us is the largest that
	''' fits.
	''' </summary>
	Public Const MFTIME2US As Byte = &H82
	Public Const MFTIME3US As Byte = &H83
	Public Const MFTIME4US As Byte = &H84
	Public Const MFTIME5US As Byte = &H85
	Public Const MFTIME6US As Byte = &H86
	Public Const MFTIME7US As Byte = &H87
	Public Const MFTIME8US As Byte = &H88
	Public Const MFTIME9US As Byte = &H89
	Public Const MFTIME10US As Byte = &H8A
	Public Const MFTIME11US As Byte = &H8B
	Public Const MFTIME12US As Byte = &H8C
	Public Const MFTIME13US As Byte = &H8D
	Public Const MFTIME14US As Byte = &H8E
	Public Const MFTIME15US As Byte = &H8F
	Public Const MFTIME16US As Byte = &H90
	Public Const MFTIME17US As Byte = &H91
	Public Const MFTIME18US As Byte = &H92
	Public Const MFTIME19US As Byte = &H93
	Public Const MFTIME20US As Byte = &H94
	Public Const MFTIME21US As Byte = &H95
	Public Const MFTIME22US As Byte = &H96
	Public Const MFTIME23US As Byte = &H97
	Public Const MFTIME24US As Byte = &H98
	Public Const MFTIME25US As Byte = &H99
	Public Const MFTIME26US As Byte = &H9A
	Public Const MFTIME27US As Byte = &H9B
	Public Const MFTIME28US As Byte = &H9C
	Public Const MFTIME29US As Byte = &H9D
	Public Const MFTIME30US As Byte = &H9E
	Public Const MFTIME31US As Byte = &H9F
	Public Const MFTIME32US As Byte = &HA0
	Public Const MFTIME33US As Byte = &HA1
	Public Const MFTIME34US As Byte = &HA2
	Public Const MFTIME35US As Byte = &HA3
	Public Const MFTIME36US As Byte = &HA4
	Public Const MFTIME37US As Byte = &HA5
	Public Const MFTIME38US As Byte = &HA6
	Public Const MFTIME39US As Byte = &HA7
	Public Const MFTIME40US As Byte = &HA8
	Public Const MFTIME41US As Byte = &HA9
	Public Const MFTIME42US As Byte = &HAA
	Public Const MFTIME43US As Byte = &HAB
	Public Const MFTIME44US As Byte = &HAC
	Public Const MFTIME45US As Byte = &HAD
	Public Const MFTIME46US As Byte = &HAE
	Public Const MFTIME47US As Byte = &HAF
	Public Const MFTIME48US As Byte = &HB0
	Public Const MFTIME49US As Byte = &HB1
	Public Const MFTIME50US As Byte = &HB2
	Public Const MFTIME51US As Byte = &HB3
	Public Const MFTIME52US As Byte = &HB4
	Public Const MFTIME53US As Byte = &HB5
	Public Const MFTIME54US As Byte = &HB6
	Public Const MFTIME55US As Byte = &HB7
	Public Const MFTIME56US As Byte = &HB8
	Public Const MFTIME57US As Byte = &HB9
	Public Const MFTIME58US As Byte = &HBA
	Public Const MFTIME59US As Byte = &HBB
	Public Const MFTIME60US As Byte = &HBC
	Public Const MFTIME61US As Byte = &HBD
	Public Const MFTIME62US As Byte = &HBE
	Public Const MFTIME63US As Byte = &HBF
	
	'==================================================================================================
	'                                  Trigger definitions for SSI
	'==================================================================================================
	Public Const TRIGGERSOFT As Integer = &H40000000
	''' <summary>
	''' The six trigger flags occupy bits 26 to 31 without overlap, so they combine with Or, e.g.
	''' TRIGGERSOFT Or TRIGGEREXT1 = &amp;H44000000. &amp;H80000000 is the Integer sign bit, so
	''' TRIGGERTIME and any flags including it are negative; test with And.
	''' </summary>
	Public Const TRIGGERTIME As Integer = &H80000000
	Public Const TRIGGEREXT1 As Integer = &H4000000
	Public Const TRIGGEREXT2 As Integer = &H8000000
	Public Const TRIGGERNULL1 As Integer = &H10000000
	Public Const TRIGGERNULL2 As Integer = &H20000000
	
	'==================================================================================================
	'                                    SSI CLOCK definitions
	'==================================================================================================
	''' <summary>
	''' Each value is 5 MHz divided by the named rate, e.g. 50 kHz is &amp;H64 (100), 500 kHz is
	''' &amp;HA (10) and 2.5 MHz is 2. A larger value gives a slower clock.
	''' </summary>
	Public Const SSICLK050K As Byte = &H64
	Public Const SSICLK100K As Byte = &H32
	Public Const SSICLK200K As Byte = &H19
	Public Const SSICLK500K As Byte = &HA
	Public Const SSICLK1M As Byte = &H5
	Public Const SSICLK2M5 As Byte = &H2
	Public Const SSICLK5M As Byte = &H1
	
	'==================================================================================================
	'                                        Error Codes
	'==================================================================================================
	''' <summary>
	''' The error codes are Byte like every function's return value, so a result compares with them
	''' directly without conversion.
	''' </summary>
	Public Const SSI_ERR_OK As Byte = &H0
	Public Const SSI_ERR_ALREADYOPEN As Byte = &H1
	Public Const SSI_ERR_NOTOPEN As Byte = &H2
	Public Const SSI_ERR_NOCARD As Byte = &H3
	Public Const SSI_ERR_NOADDRESS As Byte = &H4
	Public Const SSI_ERR_NOVALUE As Byte = &H5
	Public Const SSI_ERR_WRONGMODE As Byte = &H6
	Public Const SSI_ERR_DRIVERNOTFOUND As Byte = &H7
	Public Const SSI_ERR_INTERNALERROR As Byte = &H8
	Public Const SSI_ERR_FUNCDISABLED As Byte = &H9
	Public Const SSI_ERR_WRONGVALUE As Byte = &HA
	Public Const SSI_ERR_DEVICERUNNING As Byte = &HB
	Public Const SSI_ERR_DEVICESTOPPED As Byte = &HC
	Public Const SSI_ERR_NOTPRESENT As Byte = &HD
	Public Const SSI_ERR_NOTSUPPORTED As Byte = &HE
	Public Const SSI_ERR_NOENCODER As Byte = &HF
	Public Const SSI_ERR_TOMANY As Byte = &H10
	Public Const SSI_ERR_TIMEOUT As Byte = &H11
	Public Const SSI_ERR_FUNCTIONFAIL As Byte = &H12
	Public Const SSI_ERR_IMPOSSIBLE As Byte = &H13
	Public Const SSI_ERR_NOTPOSSIBLE As Byte = &H14
	
	'==================================================================================================
	'                                       Base structure
	'==================================================================================================
	''' <summary>
	''' Sequential layout keeps MT before ST as two 4-byte Integers, matching what the driver
	''' fills in. Reordering or retyping the fields changes what is read back.
	''' </summary>
	<StructLayout(LayoutKind.Sequential)> Public Structure SSIValue
		Public MT As Integer
		Public ST As Integer
	End Structure
	
	''' <summary>
	''' Visual Basic structures default to sequential layout, so MT then ST are laid out as two
	''' consecutive bytes without an explicit attribute. The type is passed by value to
	''' SSISetResolution and by reference to SSIGetResolution.
	''' </summary>
	Public Structure SSIBits
		Public MT As Byte
		Public ST As Byte
	End Structure
	
	'==================================================================================================
	'                                     API SSI functions
	'==================================================================================================
	
	Public Declare Function SSIInit Lib "ERMA_SSI.DLL" Alias "_SSIInit@0" () As Byte
	
	''' <summary>
	''' Declare loads ERMA_SSI.DLL by name on the first call made through it, so a missing or
	''' unloadable DLL raises a .NET exception such as DllNotFoundException at that call instead of
	''' returning an SSI_ERR code.
	''' </summary>
	Public Declare Function SSIDeInit Lib "ERMA_SSI.DLL" Alias "_SSIDeInit@0" () As Byte
	
	''' <summary>
	''' Language takes one of the LANGUAGE Byte constants.
	''' </summary>
	Public Declare Function SSISetLanguage Lib "ERMA_SSI.DLL" Alias "_SSISetLanguage@4" (ByVal Language As Byte) As Byte
	
	' SSI encoder functions
	Public Declare Function SSIConfEncoder Lib "ERMA_SSI.DLL" Alias "_SSIConfEncoder@4" (ByVal Flags As Short) As Byte
	
	''' <summary>
	''' Flags is a Short mask of EncoderNr bits, the same form as in SSIConfEncoder.
	''' </summary>
	Public Declare Function SSIAutoConf Lib "ERMA_SSI.DLL" Alias "_SSIAutoConf@4" (ByVal Flags As Short) As Byte
	
	''' <summary>
	''' Each Get function returns the status as its result and the value through the ByRef
	''' parameter, so the status should be checked against SSI_ERR_OK before the value is used.
	''' </summary>
	Public Declare Function SSIGetEncoderType Lib "ERMA_SSI.DLL" Alias "_SSIGetEncoderType@8" (ByVal EncoderNr As Short, ByRef EncoderType As Short) As Byte
	
	Public Declare Function SSISetEncoderType Lib "ERMA_SSI.DLL" Alias "_SSISetEncoderType@8" (ByVal EncoderNr As Short, ByVal EncoderType As Short) As Byte
	
	Public Declare Function SSIGetStatus Lib "ERMA_SSI.DLL" Alias "_SSIGetStatus@8" (ByVal EncoderNr As Short, ByRef Status As Byte) As Byte
	
	''' <summary>
	''' The ByRef SSIBits is passed as a pointer to the caller's two-byte structure, which receives
	''' both resolution bytes in one call.
	''' </summary>
	Public Declare Function SSIGetResolution Lib "ERMA_SSI.DLL" Alias "_SSIGetResolution@8" (ByVal EncoderNr As Short, ByRef Resolution As SSIBits) As Byte
	
	Public Declare Function SSISetResolution Lib "ERMA_SSI.DLL" Alias "_SSISetResolution@8" (ByVal EncoderNr As Short, ByVal Resolution As SSIBits) As Byte
	
	''' <summary>
	''' EncoderFlags is an Or-combined mask, so one call latches several encoders together, e.g.
	''' EncoderNr1 Or EncoderNr3 = &amp;H5.
	''' </summary>
	Public Declare Function SSILatch Lib "ERMA_SSI.DLL" Alias "_SSILatch@4" (ByVal EncoderFlags As Short) As Byte
	
	Public Declare Function SSIStop Lib "ERMA_SSI.DLL" Alias "_SSIStop@4" (ByVal EncoderFlags As Short) As Byte
	
	Public Declare Function SSIStart Lib "ERMA_SSI.DLL" Alias "_SSIStart@4" (ByVal EncoderFlags As Short) As Byte

	''' <summary>
	''' Clock carries the SSICLK divisor byte, so reading back &amp;H5 corresponds to SSICLK1M.
	''' </summary>
	Public Declare Function SSIGetSSIClock Lib "ERMA_SSI.DLL" Alias "_SSIGetSSIClock@8" (ByVal EncoderNr As Short, ByRef Clock As Byte) As Byte
	
	Public Declare Function SSISetSSIClock Lib "ERMA_SSI.DLL" Alias "_SSISetSSIClock@8" (ByVal EncoderNr As Short, ByVal Clock As Byte) As Byte
	
	Public Declare Function SSIGetTrigger Lib "ERMA_SSI.DLL" Alias "_SSIGetTrigger@8" (ByVal EncoderNr As Short, ByRef TriggerFlags As Integer) As Byte
	
	Public Declare Function SSISetTrigger Lib "ERMA_SSI.DLL" Alias "_SSISetTrigger@8" (ByVal EncoderNr As Short, ByVal TriggerFlags As Integer) As Byte
	
	''' <summary>
	''' TimerValue is a Short with no named constants in this module, unlike MfTime below, which
	''' takes the MFTIME Byte codes.
	''' </summary>
	Public Declare Function SSIGetTimer Lib "ERMA_SSI.DLL" Alias "_SSIGetTimer@8" (ByVal EncoderNr As Short, ByRef TimerValue As Short) As Byte
	
	Public Declare Function SSISetTimer Lib "ERMA_SSI.DLL" Alias "_SSISetTimer@8" (ByVal EncoderNr As Short, ByVal TimerValue As Short) As Byte
	
	Public Declare Function SSIGetMfTime Lib "ERMA_SSI.DLL" Alias "_SSIGetMfTime@8" (ByVal EncoderNr As Short, ByRef MfTime As Byte) As Byte
	
	Public Declare Function SSISetMfTime Lib "ERMA_SSI.DLL" Alias "_SSISetMfTime@8" (ByVal EncoderNr As Short, ByVal MfTime As Byte) As Byte
	
	''' <summary>
	''' The alias count is 4 + 4 + 4 + 4 = 16 for the Short encoder number, the pointer to the
	''' SSIValue, the Integer buffersize and the pointer to n. The SSIValue must keep its sequential
	''' two-Integer layout for the driver's data to land in MT and ST. n is written by the driver
	''' through its pointer.
	''' </summary>
	Public Declare Function SSIGetSSIValues Lib "ERMA_SSI.DLL" Alias "_SSIGetSSIValues@16" (ByVal EncoderNr As Short, ByRef buffer As SSIValue, ByVal buffersize As Integer, ByRef n As Integer) As Byte
	
	Public Declare Function SSIGetConversion Lib "ERMA_SSI.DLL" Alias "_SSIGetConversion@8" (ByVal EncoderNr As Short, ByRef Conversion As Byte) As Byte
	
	Public Declare Function SSISetConversion Lib "ERMA_SSI.DLL" Alias "_SSISetConversion@8" (ByVal EncoderNr As Short, ByVal Conversion As Byte) As Byte
	
	''' <summary>
	''' Mode is a Byte with no named constants in this module.
	''' </summary>
	Public Declare Function SSIGetMasterSlave Lib "ERMA_SSI.DLL" Alias "_SSIGetMasterSlave@8" (ByVal EncoderNr As Short, ByRef Mode As Byte) As Byte
	
	Public Declare Function SSISetMasterSlave Lib "ERMA_SSI.DLL" Alias "_SSISetMasterSlave@8" (ByVal EncoderNr As Short, ByVal Mode As Byte) As Byte
	
	''' <summary>
	''' SSISetZero takes a single Short EncoderNr, and its result is checked like every other call
	''' against SSI_ERR_OK.
	''' </summary>
	Public Declare Function SSISetZero Lib "ERMA_SSI.DLL" Alias "_SSISetZero@4" (ByVal EncoderNr As Short) As Byte
	
End Module
