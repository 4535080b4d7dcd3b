' Parses two kinds of reply strings into the shared per-device tables and the forms that show
' them. Process_DI_Message splits a "DI:" reply into six comma-separated settings and stores each
' in allGiDevices at MainForm.CurDevInd. It also mirrors each setting to MainForm status labels,
' and to the copy-file panel and EditConfig text boxes when those are open or ready.
' Process_S_Message handles "S:" set-point replies, and MainForm's run, sync and mixture flags
' plus myCommandInfo.NumOfArg decide which device indexes receive the value. Both methods write a
' console line and return False at the first malformed part, and return True only when the
' expected number of fields was counted.
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Math
Imports System.IO.Ports
Imports System.Windows.Forms
Partial Public Class ComPorts

    ''' <summary>
    ''' Parsing is a nested chain: each level finds the next comma, takes the text before it, then
    ''' drops that text and the comma from Tmp_Data. For example, "DI:29.73,F2,V,V,5.1,10" yields
    ''' full scale "29.73", function "F2", input "V", output "V", low-flow cutoff "5.1" and power-on
    ''' delay "10". A missing comma returns False, and fields parsed before it stay stored and
    ''' shown.
    ''' </summary>
    Friend Function Process_DI_Message(ByVal Reply As String) As Boolean
        Dim Data As String
        Dim tmp As Double
        Dim DataNum As Integer
        Dim DataCounter As Integer
        Dim panelNotOpen As Boolean
        Dim Delimiter As String
        Dim Tmp_Data As String
        Dim NumOfMyDataField As Integer
        Dim tmp_string As String

        ' The result starts as False, so every Exit Function path below reports failure.
        Process_DI_Message = False
        Delimiter = ":"
        panelNotOpen = False

        ' Six is the number of fields expected; DataCounter starts at zero and gains one per
        ' parsed field.
        NumOfMyDataField = 6


        ' Whether the copy-file panel exists is read once here, and its labels are written only
        ' when an instance was already present at this point.
        panelNotOpen = (CopyFilePanel.panelInstance Is Nothing)

        ' InStr is 1-based and returns 0 when the colon is absent, so Left with DataNum - 1 yields
        ' the command name before the first colon.
        DataNum = InStr(Reply, Delimiter)

        If DataNum > 0 Then
            Data = Microsoft.VisualBasic.Left(Reply, DataNum - 1)
            If Data = "DI" Then
                ' Mid from DataNum + 1 keeps everything after the first colon, including any later
                ' colons, as the field list.
                Tmp_Data = Microsoft.VisualBasic.Mid(Reply, DataNum + 1)
                Delimiter = ","
                DataNum = InStr(Tmp_Data, Delimiter)
                ' 0 -- 29 .7 --> F2
                If DataNum > 0 Then
                    Data = Microsoft.VisualBasic.Left(Tmp_Data, DataNum - 1)
                    allGiDevices(MainForm.CurDevInd).FullScaleFlow = Data
                    ' Val reads only the leading numeric part and gives 0 for non-numeric text, so
                    ' "29.73" shows as "29.7" and "abc" as "0.0". FullScaleFlow, the panel and
                    ' EditConfig keep the raw text; only the status label uses the formatted
                    ' value.
                    tmp = Val(Data)
                    tmp_string = tmp.ToString("F1")
                    ' Each field uses the same status-label rule: it is shown when neither an
                    ' all-device update nor a sync is active. During a sync it is shown only when
                    ' CurDevIndexTmp equals CurDevInd, and during an all-device update without a
                    ' sync it is not shown.
                    If Not MainForm.RunAllPIupdateActive Then
                        If Not MainForm.SyncAllActive Then
                            MainForm.ToolStripStatusLabel12.Text = "FS: " & tmp_string & " L/min"
                        Else
                            If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                MainForm.ToolStripStatusLabel12.Text = "FS: " & tmp_string & " L/min"
                            End If
                        End If
                    Else
                        If MainForm.SyncAllActive Then
                            If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                MainForm.ToolStripStatusLabel12.Text = "FS: " & tmp_string & " L/min"
                            End If
                        End If
                    End If
                    If Not panelNotOpen Then
                        CopyFilePanel.GetInstance.lblMeterFullScale.Text = allGiDevices(MainForm.CurDevInd).FullScaleFlow
                    End If
                    ' EditConfig text boxes 3, 4 and 5 receive full scale, low-flow cutoff and
                    ' power-on delay, each only while ReadyToReadEE is True.
                    If EditConfig.ReadyToReadEE = True Then
                        EditConfig.txtBoxes(3).Text = allGiDevices(MainForm.CurDevInd).FullScaleFlow
                    End If
                    ' Removing the consumed field and its comma lets the next InStr find the
                    ' following comma.
                    Tmp_Data = Microsoft.VisualBasic.Mid(Tmp_Data, DataNum + 1)
                    DataCounter = DataCounter + 1

                    DataNum = InStr(Tmp_Data, Delimiter)
                    If DataNum > 0 Then
                        Data = Microsoft.VisualBasic.Left(Tmp_Data, DataNum - 1)
                        allGiDevices(MainForm.CurDevInd).DeviceFunction = Data
                        If Not MainForm.RunAllPIupdateActive Then
                            If Not MainForm.SyncAllActive Then
                                MainForm.ToolStripStatusLabel10.Text = "Function: " & Data
                            Else
                                If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                    MainForm.ToolStripStatusLabel10.Text = "Function: " & Data
                                End If
                            End If
                        Else
                            If MainForm.SyncAllActive Then
                                If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                    MainForm.ToolStripStatusLabel10.Text = "Function: " & Data
                                End If
                            End If
                        End If
                        If Not panelNotOpen Then
                            CopyFilePanel.GetInstance.lblDeviceFunction.Text = allGiDevices(MainForm.CurDevInd).DeviceFunction
                        End If
                        Tmp_Data = Microsoft.VisualBasic.Mid(Tmp_Data, DataNum + 1)
                        DataCounter = DataCounter + 1

                        DataNum = InStr(Tmp_Data, Delimiter)
                        '1 O-Input Flow PROP --> V
                        If DataNum > 0 Then
                            Data = Microsoft.VisualBasic.Left(Tmp_Data, DataNum - 1)
                            allGiDevices(MainForm.CurDevInd).AInputType = Data
                            If Not MainForm.RunAllPIupdateActive Then
                                If Not MainForm.SyncAllActive Then
                                    MainForm.ToolStripStatusLabel13.Text = "A-Input: " & Data
                                Else
                                    If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                        MainForm.ToolStripStatusLabel13.Text = "A-Input: " & Data
                                    End If
                                End If
                            Else
                                If MainForm.SyncAllActive Then
                                    If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                        MainForm.ToolStripStatusLabel13.Text = "A-Input: " & Data
                                    End If
                                End If
                            End If
                            If Not panelNotOpen Then
                                CopyFilePanel.GetInstance.lblTPOption.Text = allGiDevices(MainForm.CurDevInd).TPoption
                            End If
                            Tmp_Data = Microsoft.VisualBasic.Mid(Tmp_Data, DataNum + 1)
                            DataCounter = DataCounter + 1

                            DataNum = InStr(Tmp_Data, Delimiter)
                            '2 Analog Output 4-20mA PROP--> V
                            If DataNum > 0 Then
                                Data = Microsoft.VisualBasic.Left(Tmp_Data, DataNum - 1)
                                allGiDevices(MainForm.CurDevInd).AOutputType = Data
                                If Not MainForm.RunAllPIupdateActive Then
                                    If Not MainForm.SyncAllActive Then
                                        MainForm.ToolStripStatusLabel14.Text = "A-Output: " & Data
                                    Else
                                        If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                            MainForm.ToolStripStatusLabel14.Text = "A-Output: " & Data
                                        End If
                                    End If
                                Else
                                    If MainForm.SyncAllActive Then
                                        If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                            MainForm.ToolStripStatusLabel14.Text = "A-Output: " & Data
                                        End If
                                    End If
                                End If

                                Tmp_Data = Microsoft.VisualBasic.Mid(Tmp_Data, DataNum + 1)
                                DataCounter = DataCounter + 1

                                DataNum = InStr(Tmp_Data, Delimiter)
                                '3 LowFlowCut OFF --> F5.1
                                If DataNum > 0 Then
                                    Data = Microsoft.VisualBasic.Left(Tmp_Data, DataNum - 1)
                                    allGiDevices(MainForm.CurDevInd).LowFlowCutOff = Data
                                    If Not MainForm.RunAllPIupdateActive Then
                                        If Not MainForm.SyncAllActive Then
                                            MainForm.ToolStripStatusLabel15.Text = "LF CutOff: " & Data & "%FS"
                                        Else
                                            If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                                MainForm.ToolStripStatusLabel15.Text = "LF CutOff: " & Data & "%FS"
                                            End If
                                        End If
                                    Else
                                        If MainForm.SyncAllActive Then
                                            If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                                MainForm.ToolStripStatusLabel15.Text = "LF CutOff: " & Data & "%FS"
                                            End If
                                        End If
                                    End If

                                    If EditConfig.ReadyToReadEE = True Then
                                        EditConfig.txtBoxes(4).Text = allGiDevices(MainForm.CurDevInd).LowFlowCutOff
                                    End If
                                    Tmp_Data = Microsoft.VisualBasic.Mid(Tmp_Data, DataNum + 1)
                                    DataCounter = DataCounter + 1

                                    ' The sixth field has no trailing comma, so the whole
                                    ' remainder is taken, including any further commas: "10,99"
                                    ' would be stored as "10,99". An empty remainder, from a reply
                                    ' ending in a comma, fails.
                                    If Len(Tmp_Data) > 0 Then
                                        Data = Tmp_Data
                                        allGiDevices(MainForm.CurDevInd).PowerOnDelay = Data
                                        If Not MainForm.RunAllPIupdateActive Then
                                            If Not MainForm.SyncAllActive Then
                                                MainForm.ToolStripStatusLabel11.Text = "POD: " & Data
                                            Else
                                                If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                                    MainForm.ToolStripStatusLabel11.Text = "POD: " & Data
                                                End If
                                            End If
                                        Else
                                            If MainForm.SyncAllActive Then
                                                If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                                    MainForm.ToolStripStatusLabel11.Text = "POD: " & Data
                                                End If
                                            End If
                                        End If

                                        If EditConfig.ReadyToReadEE = True Then
                                            EditConfig.txtBoxes(5).Text = allGiDevices(MainForm.CurDevInd).PowerOnDelay
                                        End If
                                        ' This sixth increment is what makes DataCounter equal
                                        ' NumOfMyDataField.
                                        DataCounter = DataCounter + 1
                                    Else
                                        ' Each else branch names the first missing field and
                                        ' returns False without undoing stores already made.
                                        Console.WriteLine("Argument#6 is missing")
                                        Exit Function
                                    End If
                                Else
                                    Console.WriteLine("Argument#5 is missing")
                                    Exit Function
                                End If
                            Else
                                Console.WriteLine("Argument#4 is missing")
                                Exit Function
                            End If
                        Else
                            Console.WriteLine("Argument#3 is missing")
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Argument#2 is missing")
                        Exit Function
                    End If
                Else
                    Console.WriteLine("Argument#1 is missing")
                    Exit Function
                End If
            Else
                Console.WriteLine("Command is not: mi")
                Exit Function
            End If
        Else
            Console.WriteLine("Delimiter ':' is missing")
            Exit Function
        End If

        ' Only the fully parsed path reaches here with DataCounter at 6, so the result becomes
        ' True.
        If DataCounter = NumOfMyDataField Then
            Process_DI_Message = True
        End If

    End Function
    ''' <summary>
    ''' Parses an "S:" set-point reply. With NumOfArg up to 1, the whole text after ":" is the
    ''' value. Otherwise the form is "S:value,S". It returns True when DataCounter equals
    ''' NumOfMyDataField, so 1 for the first form and 2 for the second.
    ''' </summary>
    Friend Function Process_S_Message(ByVal Reply As String) As Boolean
        Dim Data As String
        Dim tmp_data2 As String
        Dim DataNum As Integer
        Dim panelNotOpen As Boolean
        Dim Delimiter As String
        Dim DataCounter As Integer
        Dim Tmp_Data As String
        Dim NumOfMyDataField As Integer
        Dim focusedControl As Control
        Dim MixDev As Integer


        ' The result starts as False, so each early Exit Function reports failure.
        Process_S_Message = False
        Delimiter = ":"
        panelNotOpen = False
        panelNotOpen = (FF_Panel.panelInstance Is Nothing)
        DataNum = InStr(Reply, Delimiter)


        If DataNum > 0 Then
            Data = Microsoft.VisualBasic.Left(Reply, DataNum - 1)
            If Data = "S" Then
                Tmp_Data = Microsoft.VisualBasic.Mid(Reply, DataNum + 1)
                ' An empty value after "S:" fails.
                If Len(Tmp_Data) > 0 Then
                    ' NumOfArg, as held in myCommandInfo, selects the expected reply shape: a bare
                    ' value for 1 or less, and "value,S" otherwise.
                    If myCommandInfo.NumOfArg <= 1 Then
                        NumOfMyDataField = 1
                        If MainForm.RunAllPIupdateActive Then
                            If myCommandInfo.NumOfArg = 1 Then
                                ' During an all-device update, a one-argument reply is stored
                                ' under AllPI_SP_Index only while AllPISPRequest is set. The flag
                                ' is then cleared, so later replies are not stored there until it
                                ' is set again.
                                If MainForm.AllPISPRequest Then
                                    allGiDevices(MainForm.AllPI_SP_Index).SavedSetPoint = Tmp_Data
                                    allPiDevices(MainForm.AllPI_SP_Index).SetPoint = Tmp_Data
                                    MainForm.AllPISPRequest = False
                                End If
                            Else
                                ' With NumOfArg 0 or less during an all-device update, the current
                                ' device takes the value.
                                allGiDevices(MainForm.CurDevInd).SavedSetPoint = Tmp_Data
                                allPiDevices(MainForm.CurDevInd).SetPoint = Tmp_Data
                            End If
                        Else
                            ' Outside an all-device update, the current device is skipped while
                            ' MixtureActive; the mixture device is handled below.
                            If Not MainForm.MixtureActive Then
                                allGiDevices(MainForm.CurDevInd).SavedSetPoint = Tmp_Data
                                allPiDevices(MainForm.CurDevInd).SetPoint = Tmp_Data
                            End If
                        End If
                        ' Set-point box 0 is refreshed only during RunPIupdateActive, and not
                        ' while the focused control has TabIndex 50. The result of
                        ' FindFocussedControl is read without a Nothing check.
                        If MainForm.RunPIupdateActive Then
                            focusedControl = MainForm.FindFocussedControl(MainForm)
                            If focusedControl.TabIndex <> 50 Then
                                MainForm.SetPoint(0).Text = Tmp_Data
                            End If
                        End If


                        If Mixture.MixtureConfLoaded Then
                            ' numDevNum holds a 1-based device number, so subtracting 1 gives the
                            ' table index: a value of 3 gives index 2. A value of 0 gives -1 and
                            ' is skipped. This check runs after the branches above, so the mixture
                            ' device may also receive the value.
                            MixDev = Convert.ToInt32(Mixture.numDevNum(Mixture.MixDevInd).Value) - 1
                            If MixDev >= 0 Then
                                allPiDevices(MixDev).SetPoint = Tmp_Data
                                allGiDevices(MixDev).SavedSetPoint = Tmp_Data
                            End If
                        End If
                    Else
                        NumOfMyDataField = 2
                        Delimiter = ","
                        ' The value is the text before the first comma, and everything after that
                        ' comma must be exactly "S".
                        DataNum = InStr(Tmp_Data, Delimiter)
                        If DataNum > 0 Then
                            tmp_data2 = Microsoft.VisualBasic.Mid(Tmp_Data, DataNum + 1)
                            Data = Microsoft.VisualBasic.Left(Tmp_Data, DataNum - 1)
                            If tmp_data2 = "S" Then
                                ' In this shape only the live SetPoint is written; SavedSetPoint
                                ' is left unchanged.
                                allPiDevices(MainForm.CurDevInd).SetPoint = Data
                                DataCounter = DataCounter + 1
                            Else
                                Console.WriteLine("Data Field #3 is missing")
                                Exit Function
                            End If
                        Else
                            Console.WriteLine("Data Field #2 is missing")
                            Exit Function
                        End If
                    End If

                    ' This counts the value field in both shapes. A single value reaches 1, and
                    ' the two-field form reaches 2 after the increment above.
                    DataCounter = DataCounter + 1

                Else
                    Console.WriteLine("Data Field #1 is missing")
                    Exit Function
                End If
            Else
                Console.WriteLine("Command is not: S")
                Exit Function
            End If
        Else
            Console.WriteLine("Delimiter ':' is missing")
            Exit Function
        End If

        ' For example, "S:12.5,S" leaves DataCounter at 2, equal to NumOfMyDataField, so the
        ' result is True; "S:12.5,X" has already returned False.
        If DataCounter = NumOfMyDataField Then
            Process_S_Message = True
        End If

    End Function
End Class
