' Shows errors to the user and appends error reports to an Error.log file in the application's
' directory. Strings use the marker "\§" for a line break: ExpandCtrlChars turns it into
' Environment.NewLine, and WriteLog expands it before writing, so callers can build log text with
' the marker. The error methods build a report in BuildErrorMsg and log it before any dialog
' appears.
Namespace Utility
	Public Class Message
		#Region " Constructors "

			''' <summary>
			''' The protected constructor means the class cannot be created directly, only derived
			''' from; its members are all shared.
			''' </summary>
			Protected Sub New()
			End Sub

		#End Region

		#Region " Public Class Methods "

			Public Shared Sub MsgBoxError(ByVal message As String, ByVal ex As Exception)
				WriteLineLog(BuildErrorMsg(ex) & "\§UIMessage : " & message)
				message &= "\§Do you want more info?"
				' The question defaults to No (DefaultButton2). Answering Yes opens a second box
				' with the exception message and stack trace.
				If MsgBox(ExpandCtrlChars(message), MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
					Dim sMsg As String = ExpandCtrlChars(ex.Message & "\§\§Trace:\§" & ex.StackTrace)
					MessageBox.Show(Nothing, sMsg, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
				End If
			End Sub

			Public Shared Sub MsgBoxError(ByVal ex As Exception)
				WriteLineLog(BuildErrorMsg(ex))
				' Only the literal separator is expanded here, so markers inside ex.Message stay
				' as typed, unlike in the other overload, which expands the whole text.
				Dim sMsg As String = ex.Message & ExpandCtrlChars("\§\§Trace:\§") & ex.StackTrace
				MessageBox.Show(Nothing, sMsg, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			End Sub

			Public Shared Function Format(ByVal message As String, ByVal ParamArray args() As Object) As String
				' Expansion runs after formatting, so markers inside the arguments become line
				' breaks too.
				Format = ExpandCtrlChars(String.Format(message, args))
			End Function

			Public Shared Function ExpandCtrlChars(ByVal sValue As String) As String
				Return Replace(sValue, "\§", Environment.NewLine)
			End Function

			Private Shared Function BuildErrorMsg(ByVal ex As Exception) As String
				Dim sDataBuilder As New Text.StringBuilder("")
				Dim de As DictionaryEntry
				If ex.Data IsNot Nothing Then
					' A failure while enumerating Data is swallowed, and whatever entries were
					' appended so far are kept.
					Try
						For Each de In ex.Data
							sDataBuilder.AppendFormat("   Key = '{0}'; Value = {1}\§", de.Key, de.Value)
						Next
					Catch e As Exception
					End Try
				End If

				Dim sExceptionData As String = sDataBuilder.ToString()
				' The leading marker starts the data entries on their own line below the "Data"
				' label. When Data is empty, the label stays with nothing after it.
				If Not String.IsNullOrEmpty(sExceptionData) Then sExceptionData = "\§" & sExceptionData
				Dim sMsg As String = "\§" _
									 & "\§================= Error ! ========================\§" _
									 & "\§Program   : " & My.Application.Info.AssemblyName & " Version: " & My.Application.Info.Version.ToString() _
									 & "\§Path      : " & IO.Directory.GetCurrentDirectory _
									 & "\§Date      : " & Now _
									 & "\§System    : " & My.Computer.Info.OSFullName _
									 & "\§Computer  : " & My.Computer.Name _
									 & "\§Exception : " & ex.GetType.FullName _
									 & "\§Message   : " & ex.Message _
									 & "\§Data      : " & sExceptionData _
									 & "\§Trace     : " & "\§" & ex.StackTrace
				Return sMsg
			End Function

			Public Shared Sub WriteLog(ByVal sMsgLog As String)
				Try
					' Append mode creates the file if it is missing. Any failure to open or write
					' is swallowed, so logging never throws to the caller.
					Using oFileStream As New System.IO.FileStream(My.Application.Info.DirectoryPath & "\Error.log", IO.FileMode.Append)
						Dim oEncoding As Text.Encoding = New Text.UTF8Encoding
						Dim aToLogByteArray() As Byte = oEncoding.GetBytes(ExpandCtrlChars(sMsgLog))
						oFileStream.Write(aToLogByteArray, 0, aToLogByteArray.Length)
						oFileStream.Close()
					End Using
				Catch ex As Exception

				End Try
			End Sub

			Public Shared Sub WriteLineLog(ByVal sMsgLog As String)
				WriteLog(sMsgLog & "\§")
			End Sub

			''' <summary>
			''' Rende leggibili tooltip troppo lunghi (quelli non messageboxabili, per intenderci)
			''' </summary>
			''' <param name="ToolTipText"></param>
			''' <returns></returns>
			''' <remarks></remarks>
			Public Shared Function SplitToolTip(ByVal ToolTipText As String, Optional ByVal nMaxCharsPerLine As Int32 = 80) As String
				' Nothing is treated as empty, and "[br]" tags are removed before measuring
				' length.
				If ToolTipText Is Nothing Then ToolTipText = ""
				ToolTipText = ToolTipText.Replace("[br]", "")
				If Not String.IsNullOrEmpty(ToolTipText) AndAlso ToolTipText.Length > nMaxCharsPerLine Then
					Dim sSplitted As String = Nothing
					Dim sLine As String = Nothing
					For Each sCurrentLine As String In ToolTipText.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None)
						For Each sParola As String In sCurrentLine.Split(" ")
							sLine &= sParola & " "
							' A break comes only after the word that pushes the line past the
							' limit, so lines can run longer than nMaxCharsPerLine. With a limit
							' of 10, "alpha beta gamma" becomes "alpha beta " and "gamma ".
							If Len(sLine) > nMaxCharsPerLine Then
								sSplitted &= sLine & vbNewLine
								sLine = ""
							End If
						Next
						' Each line of the text ends with a line break, unless a wrap has just put one there.
						If sLine <> "" Then sSplitted &= sLine & vbNewLine
						sLine = ""
					Next
					' Every piece appended above ends with a line break, so trimming one break's
					' length drops the final trailing break.
					Return Left(sSplitted, Len(sSplitted) - Len(vbNewLine))
				Else
					Return ToolTipText
				End If
			End Function

			''' <summary>
			''' Scrive nel file Error.Log
			''' </summary>
			''' <remarks></remarks>
			Public Shared Sub WriteError(ByVal ex As Exception)
				' Only logs the report; no dialog is shown.
				WriteLineLog(BuildErrorMsg(ex))
			End Sub

		#End Region
	End Class
End Namespace
