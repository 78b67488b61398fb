' Builds the argument string for the evsbeam reconstruction from global scan, log, header and
' advanced-option state, plus the sub-volume and binning values typed into the form. The form's
' text fields must already hold valid numbers, since they are converted with CInt and CShort. With
' gbUseEVSBeamServer set, the string has no executable name and each path is wrapped in double
' quotes; otherwise it starts with evsbeam.exe and paths are left bare.
#Region "Imports"

Imports System
Imports System.Data.SqlClient

Imports ReconInterface.clsXMLRPC

Imports CookComputing.XmlRpc.XmlRpcService
Imports Microsoft.Win32


#End Region

Partial Public Class MainForm
	Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

	Private Function GetEVSBeamCommandline(ByRef sPath As String, ByRef sInput As String, ByRef sOutputVolume As String) As String
		Dim strCommand As String
		Dim strFile As String
		Dim strQuote As String

		If gbUseEVSBeamServer Then
			strQuote = """"
		Else
			strQuote = ""
		End If

		If gbUseEVSBeamServer Then
			strCommand = ""
		Else
			strCommand = "evsbeam.exe"
		End If

		strCommand = strCommand & " -i " & strQuote & sInput & strQuote
		strCommand = strCommand & " -f " & CStr(gEvolverLog.iStartNumber)
		strCommand = strCommand & " -o " & strQuote & sOutputVolume & strQuote

		If gAdvancedOptions.bDashQ Then
			strCommand = strCommand & " -q"
		End If

		If Not gAdvancedOptions.bReflectX Then
			strCommand = strCommand & " -R"
		End If

		If gEvolverLog.strMethod = "360" And Not gbForceParker Then
			strCommand = strCommand & " -v"
		End If

		' Bin sizes and the view increment are sent only when above 1, so a value of 1 adds no
		' flag; non-numeric text makes CInt throw.
		If CInt(UpDownXBinSize.Text) > 1 Then
			strCommand = strCommand & " -j " & CStr(CInt(UpDownXBinSize.Text))
		End If
		If CInt(UpDownYBinSize.Text) > 1 Then
			strCommand = strCommand & " -k " & CStr(CInt(UpDownYBinSize.Text))
		End If
		If CInt(UpDownViewIncrement.Text) > 1 Then
			strCommand = strCommand & " -l " & CStr(CInt(UpDownViewIncrement.Text))
		End If

		strCommand = strCommand & " -a " & CStr(gAdvancedOptions.dCentreOfRotation)
		strCommand = strCommand & " -s " & CStr(gReconParameters.Slice)
		strCommand = strCommand & " -r " & CStr(gReconParameters.RFan)
		strCommand = strCommand & " -t " & CStr(gEvolverLog.dAngleInc)

		If gAdvancedOptions.fAngle <> 0 Then
			strCommand = strCommand & " -n " & CStr(gAdvancedOptions.fAngle)
		End If

		' The kernel size is passed only when it differs from the unwarped image width.
		If gAdvancedOptions.lKernelSize <> gUnwarpedVFFHeader.lSizeX Then
			strCommand = strCommand & " -u " & CStr(gAdvancedOptions.lKernelSize)
		End If

		' Without reflection the X origin is mirrored across the width: for lSizeX 512, origin 100
		' and size 200 this gives 512 - (100 + 200) = 212. When none of the three sub-volume
		' globals is -1, the mirror uses the sub-volume's whole width and origin and then adds its
		' total origin.
		If gAdvancedOptions.bReflectX Then
			strCommand = strCommand & " -x " & txtOrigin_X.Text
		ElseIf giSubVolWholeSizeX = -1 Or giSubVolOriginX = -1 Or giSubVolTotalOriginX = -1 Then
			strCommand = strCommand & " -x " & CStr(gUnwarpedVFFHeader.lSizeX - (CShort(txtOrigin_X.Text) + CShort(txtSize_X.Text)))
		Else
			strCommand = strCommand & " -x " & CStr(CStr(giSubVolWholeSizeX - (giSubVolOriginX + CShort(txtSize_X.Text))) + giSubVolTotalOriginX)
		End If

		strCommand = strCommand & " -y " & txtOrigin_Y.Text
		strCommand = strCommand & " -z " & txtOrigin_Z.Text
		strCommand = strCommand & " -c " & txtSize_X.Text
		strCommand = strCommand & " -d " & txtSize_Y.Text
		strCommand = strCommand & " -e " & txtSize_Z.Text

		If gEvolverLog.bReverse Then
			strCommand = strCommand & " -m"
		End If

		strCommand = strCommand & " -E " & CStr(gAcquiredVFFHeader.dElementSize)

		' Water and air are sent as a pair whenever either is nonzero.
		If Not (gAdvancedOptions.dWater = 0) Or Not (gAdvancedOptions.dAir = 0) Then
			strCommand = strCommand & " -W " & CStr(gAdvancedOptions.dWater)
			strCommand = strCommand & " -A " & CStr(gAdvancedOptions.dAir)
		End If

		strCommand = strCommand & " -B " & CStr(gAdvancedOptions.lBoneHU)

		If chkByteVol.CheckState = System.Windows.Forms.CheckState.Checked Then
			strCommand = strCommand & " -b " & strQuote & gstrScanDirectory & "\Volumes\byte_vol.vff" & strQuote
		End If

		' With calibration, 32-bit output goes to one named file; otherwise it goes to numbered
		' slice files from a %04d pattern, and the slice prefix is stored in a global.
		If gAdvancedOptions.b32BitChecked Then
			If gbAirWaterBoneCalibration Then
				strCommand = strCommand & " -w " & strQuote & UniversalPath(gstr32BitFileName) & strQuote
			Else
				gstr32BitSliceFileName = gstrScanDirectory & "\Volumes\slice"
				strFile = gstr32BitSliceFileName & "%04d.vff"
				strCommand = strCommand & " -w " & strQuote & strFile & strQuote
			End If
		End If

		If AdvancedForm.DefInstance.chkOffset.CheckState = System.Windows.Forms.CheckState.Checked Then
			strFile = UniversalPath(gstrScanDirectory) & "\Offset.dat"
			strCommand = strCommand & " -g " & strQuote & strFile & strQuote
		End If

		GetEVSBeamCommandline = strCommand
	End Function

End Class
