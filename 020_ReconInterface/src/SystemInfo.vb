' Exposes the Windows GetSystemInfo call, the SYSTEM_INFO layout it fills, named processor type
' codes and a module-wide SYSTEM_INFO variable. A caller passes that variable ByRef to
' GetSystemInfo, then reads its fields.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Module SystemInfo
	
	
	'Get an accurate system info
	Declare Sub GetSystemInfo Lib "kernel32" (ByRef lpSystemInfo As SYSTEM_INFO)
	
	Structure SYSTEM_INFO
		Dim dwOemID As Integer
		Dim dwPageSize As Integer
		Dim lpMinimumApplicationAddress As Integer
		Dim lpMaximumApplicationAddress As Integer
		Dim dwActiveProcessorMask As Integer
		Dim dwNumberOfProcessors As Integer
		Dim dwProcessorType As Integer
		Dim dwAllocationGranularity As Integer
		Dim dwReserved As Integer
	End Structure
	''' <summary>
	''' These values match the codes GetSystemInfo writes to dwProcessorType, so that field can be
	''' compared with these members.
	''' </summary>
	Enum etProcessorType
        PROCESSOR_INTEL_386 = 386
        PROCESSOR_INTEL_486 = 486
        PROCESSOR_INTEL_PENTIUM = 586
        PROCESSOR_MIPS_R4000 = 4000
        PROCESSOR_ALPHA_21064 = 21064
    End Enum
	
	''' <summary>
	''' Holds zeros until it is passed ByRef to GetSystemInfo, which fills it in place.
	''' </summary>
	Public m_typSystemInfo As SYSTEM_INFO
End Module
