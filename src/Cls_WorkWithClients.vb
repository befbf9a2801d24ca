' Rebuilds the shared GlobalPref client collections from scratch. SearchAllMyClients reads the
' "|"-separated list of search roots from a file. GetInstalledClientPath may add the folder of the
' client registered for replay files and rewrite that file. SearchClientInFolder then walks each
' root depth-first, and AddToMyClients parses version.xml of every client folder it finds into a
' Cls_OneWotClient keyed by executable path. Afterwards keys are sorted, stripped of their sort
' prefix and grouped by ClientVerTwoDot. The shared helpers pick which executable to launch,
' preferring worldoftanks.exe over tanki.exe and a win32/win64 copy when one exists.
Imports System.IO

Public Class Cls_WorkWithClients

	Public Sub SearchAllMyClients()

		'очистка перед ре-сёрчем
		GlobalPref.AllMyClients.Clear()
		GlobalPref.AllMyClientsKeys.Clear()
		GlobalPref.AllMyClientsGroups.Clear()
		GlobalPref.FoldersWithoutClient.Clear()

		'проверяем историю появления папок с клиентами
		Dim ТекстПутейкКлиентам As String
		If File.Exists(GlobalPref.ФайлПутейкКлиентам) Then
			ТекстПутейкКлиентам = File.ReadAllText(GlobalPref.ФайлПутейкКлиентам, System.Text.Encoding.Default)
		Else
			ТекстПутейкКлиентам = ""
		End If

		' A missing or empty paths file returns here, after the collections were cleared, so the
		' registry lookup in GetInstalledClientPath never runs in that case.
		If ТекстПутейкКлиентам.Count = 0 Then Return

		Dim arrPutiKlientam As New List(Of String)
		arrPutiKlientam.AddRange(
			Strings.Split(ТекстПутейкКлиентам, "|")
			)
		GetInstalledClientPath(arrPutiKlientam)

		For Each папкаПоиска In arrPutiKlientam

			'для учёта пустых папок
			Dim counterMyClients As Integer = GlobalPref.AllMyClients.Keys.Count

			SearchClientInFolder(папкаПоиска)

			If counterMyClients = GlobalPref.AllMyClients.Keys.Count Then
				GlobalPref.FoldersWithoutClient.Add(папкаПоиска)
			End If

		Next

		GlobalPref.AllMyClientsKeys.Sort() 'надо отсортировать, у алфавитного последнего клиента всегда макс. версия
		For iter = 0 To GlobalPref.AllMyClientsKeys.Count - 1
			' Keys have the form "ClientKey|exePath", so index 1 is the executable path, which is
			' also the AllMyClients dictionary key.
			Dim arrKey = Strings.Split(GlobalPref.AllMyClientsKeys(iter), "|")
			Dim clientGroup = GlobalPref.AllMyClients(arrKey(1)).ClientVerTwoDot
			GlobalPref.AllMyClientsKeys(iter) = arrKey(1) 'чтобы не таскать сквозь проги лишний код из первой половинки ключа
			' Paths are appended in sorted-key order, so each group's list keeps the same ordering
			' as AllMyClientsKeys.
			If GlobalPref.AllMyClientsGroups.ContainsKey(clientGroup) Then
				GlobalPref.AllMyClientsGroups(clientGroup).Add(arrKey(1))
			Else
				GlobalPref.AllMyClientsGroups.Add(clientGroup, New List(Of String) From {arrKey(1)})
			End If

		Next

	End Sub

	Public Sub SearchClientInFolder(ByVal fold As String)

		'проверяем, не папка ли это клиента
		Select Case ЭтоПапкаКлиента(fold)
			' False falls through to the subfolder scan. A folder that is a client is never
			' descended into, so clients nested inside it are not found.
			Case False
			Case True

				AddToMyClients(fold)

				Exit Sub
		End Select

		'проверяем наличие подпапок...
		If IO.Directory.Exists(fold) = False Then Exit Sub
		Dim folds() As String
		' An unreadable folder aborts only this level. An exception thrown by AddToMyClients for a
		' deeper subfolder is also caught here, which stops the remaining siblings of that
		' subfolder.
		Try
			folds = Directory.GetDirectories(fold)
			For Each подпапка In folds
				SearchClientInFolder(подпапка)
			Next
		Catch ex As Exception
		End Try

	End Sub

	Public Sub GetInstalledClientPath(ByRef arrPaths As List(Of String))

		' Does nothing once loadingComplete is True, so the list and file stay as read.
		If loadingComplete = True Then Return

		Dim countArr = arrPaths.Count

		Dim arrТекКлиентских As New ArrayList
		arrТекКлиентских.AddRange(ПроверитьДобавитьТекущийКлиент_2019())

		' One entry is the registered client's folder itself. Two entries are parent then folder;
		' the folder is added only if neither is already listed (case-insensitive), whereas the
		' one-entry check is case-sensitive. Zero entries add nothing.
		Select Case arrТекКлиентских.Count
			Case 1
				If arrPaths.IndexOf(arrТекКлиентских(0)) = -1 Then
					arrPaths.Add(arrТекКлиентских(0))
				End If
			Case 2
				Dim arrPLC As New List(Of String)
				arrPLC.AddRange(arrPaths)
				For iter = 0 To arrPLC.Count - 1
					arrPLC(iter) = LCase(arrPLC(iter))
				Next

				If arrPLC.IndexOf(LCase(arrТекКлиентских(0))) = -1 Then
					If arrPLC.IndexOf(LCase(arrТекКлиентских(1))) = -1 Then
						arrPaths.Add(arrТекКлиентских(1))
					End If
				End If
		End Select

		arrPaths.Sort()

		' The file is rewritten only when a path was added; the loop builds the same text as
		' joining the sorted list with "|".
		If arrPaths.Count > countArr Then

			Dim ТекстПутейкКлиентам = ""

			For iter = 0 To arrPaths.Count - 1

				ТекстПутейкКлиентам = ТекстПутейкКлиентам & arrPaths(iter)

				If arrPaths.Count - 1 > iter Then
					ТекстПутейкКлиентам = ТекстПутейкКлиентам & "|"
				End If

			Next

			ЗаписатьТекстВФайл(ТекстПутейкКлиентам, GlobalPref.ФайлПутейкКлиентам)

		End If

	End Sub

	Private Function ПроверитьДобавитьТекущийКлиент_2019() As ArrayList

		Dim res As New ArrayList

		If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Classes\.wotreplay\shell\open\command", "", Nothing) IsNot Nothing Then

			Dim Client As New Cls_WOT_клиент

			Dim pth As String = ""

			' Example: "X:\Games\WoT\win64\game.exe" "%1" loses %1 and the quotes, is trimmed, and
			' drops \win64\, giving X:\Games\WoT\game.exe. Replace is case-sensitive here, so
			' \Win64\ would stay.
			pth = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Classes\.wotreplay\shell\open\command", "", Nothing)
			pth = Replace(pth, "%1", "")
			pth = Replace(pth, """", "")
			pth = Trim(pth)
			pth = Replace(pth, "\win32\", "\")
			pth = Replace(pth, "\win64\", "\")

			If System.IO.File.Exists(pth) = False Then
				Return res
			End If

			Dim fi As FileInfo = New FileInfo(pth)
			Dim d = fi.DirectoryName

			Dim verStr As String = Client.ПолучитьУсечённуюВерсиюКлиентаИзXML(d, False)
			Dim currClnValue As Long = Client.ВычислитьLongВерсииКлиента(verStr)

			Dim z As New Cls_GetWotData
			Dim lvc As String = z.СамаяСвежаяВерсия_Lesta

			Dim lesta As Long = Client.ВычислитьLongВерсииКлиента(lvc)

			' Only a registered client whose version value is at least that of
			' СамаяСвежаяВерсия_Lesta is returned; older ones give an empty list.
			If currClnValue < lesta Then
				Return res
			End If

			Dim k As Integer = 0
			For iter = 0 To d.Length - 1
				Dim chr = d(iter)
				If chr = "\" Then
					k += 1
				End If
			Next

			' k counts backslashes in the folder path. With k = 0 nothing is returned.
			If k = 1 Then
				res.Add(d)
			ElseIf k > 1 Then
				Dim StrR As String = StrReverse(d)
				' Example: d = "D:\Games\WoT" (12 chars); the reversed string has its first "\" at
				' position 4, so k = 12 - 4 = 8 and Left gives the parent "D:\Games".
				k = Strings.Len(StrR) - Strings.InStr(StrR, "\")
				StrR = Left(d, k)
				res.Add(StrR)
				res.Add(d)
			End If

		End If

		Return res

	End Function

	''' <summary>
	''' A client folder needs version.xml and at least one of the two executables.
	''' </summary>
	Public Shared Function ЭтоПапкаКлиента(ByVal [fold] As String) As Boolean
		If System.IO.File.Exists([fold] & "\version.xml") = True Then
			If GameExeIsExist([fold]) = True Then
				Return True
			End If
		End If
		Return False
	End Function

	Public Shared Function GetGameExe(ByVal [fold] As String)
		Dim pth = WoT_dot_exe([fold])
		If System.IO.File.Exists(pth) = True Then
			Return pth
		Else
			pth = MT_dot_exe([fold])
			If System.IO.File.Exists(pth) = True Then
				Return pth
			Else
				Return ""
			End If
		End If
	End Function

	Private Shared Function GameExeIsExist(ByVal [fold] As String)
		Dim pth = WoT_dot_exe([fold])
		If System.IO.File.Exists(pth) = True Then
			Return True
		Else
			pth = MT_dot_exe([fold])
			If System.IO.File.Exists(pth) = True Then
				Return True
			Else
				Return False
			End If
		End If
	End Function

	Public Shared Function GetGameExeForRePlay(ByVal [fold] As String, Optional ByVal is32x As Boolean = False)

		' Accepts either a folder or a file inside it; an existing file is replaced by its
		' directory. Without is32x the 64-bit lookup is used.
		If System.IO.File.Exists([fold]) = True Then
			[fold] = System.IO.Path.GetDirectoryName(fold)
		End If

		If is32x = True Then
			Return GetGameExe_x32([fold])
		Else
			Return GetGameExe_x64([fold])
		End If

	End Function

	Private Shared Function GetGameExe_x32(ByVal [fold] As String)

		Dim pth = WoT_dot_exe([fold])
		If System.IO.File.Exists(pth) = True Then
			' Path.Combine produced the lowercase name, so this case-sensitive Replace matches. If
			' no win32 copy exists, the root executable is returned.
			Dim pth_x32 = Replace(pth, "worldoftanks.exe", "win32\worldoftanks.exe")
			If System.IO.File.Exists(pth_x32) = True Then
				pth = pth_x32
			End If
			Return pth
		Else
			pth = MT_dot_exe([fold])
			If System.IO.File.Exists(pth) = True Then
				Dim pth_x32 = Replace(pth, "tanki.exe", "win32\tanki.exe")
				If System.IO.File.Exists(pth_x32) = True Then
					pth = pth_x32
				End If
				Return pth
			Else
				Return ""
			End If
		End If

	End Function

	Private Shared Function GetGameExe_x64(ByVal [fold] As String)
		Dim pth = WoT_dot_exe([fold])
		If System.IO.File.Exists(pth) = True Then
			Dim pth_x64 = Replace(pth, "worldoftanks.exe", "win64\worldoftanks.exe")
			If System.IO.File.Exists(pth_x64) = True Then
				pth = pth_x64
			End If
			Return pth
		Else
			pth = MT_dot_exe([fold])
			If System.IO.File.Exists(pth) = True Then
				Dim pth_x64 = Replace(pth, "tanki.exe", "win64\tanki.exe")
				If System.IO.File.Exists(pth_x64) = True Then
					pth = pth_x64
				End If
				Return pth
			Else
				Return ""
			End If
		End If
	End Function

	Private Shared Function WoT_dot_exe(ByVal [fold] As String) As String
		Return System.IO.Path.Combine([fold], "worldoftanks.exe")
	End Function

	Private Shared Function MT_dot_exe(ByVal [fold] As String) As String
		Return System.IO.Path.Combine([fold], "tanki.exe")
	End Function

	Private Sub AddToMyClients(ByVal fold As String)

		Dim cln As String = GetGameExe(fold)

		' Duplicates are detected by executable path, so the same client reached through two roots
		' is added once.
		If GlobalPref.AllMyClients.ContainsKey(cln) Then Exit Sub

		Dim вычислить As New Cls_WOT_клиент

		Dim ЭтотКлиент As New Cls_OneWotClient
		ЭтотКлиент.FolderPath = [fold]
		ЭтотКлиент.ClientPath = cln
		ЭтотКлиент.ClientCluster = вычислить.ВычислитьКластерКлиента(fold)
		If ЭтотКлиент.ClientCluster = "Sandbox" Then
			' папка Sandbox для TestCertification === не удаётся прочитать инфу ExeVersion.xml >>> 
			'        == == === поэтому костыль:
			ЭтотКлиент.ClientSpeciality = "Sandbox"
		End If

		If System.IO.File.Exists([fold] & "\version.xml") = True Then

			Dim verXml = ""

			Dim arr As String()
			arr = System.IO.File.ReadAllLines([fold] & "\version.xml", System.Text.Encoding.Default)

			' Every line containing <version> overwrites verXml, so the last such line wins.
			' Example: a tab, <version> v.1.2.0.0 #5</version> becomes "v.1.2.0.0 #5".
			For iter = 0 To arr.Length - 1
				Select Case Strings.InStr(arr(iter), "<version>")
					Case 0
					Case Else

						Dim str = arr(iter)
						str = Replace(str, vbTab & "<version>", "")
						str = Replace(str, "</version>" & vbTab, "")
						str = Replace(str, "<version>", "")
						str = Replace(str, "</version>", "")
						str = Replace(str, vbTab, " ")
						verXml = Trim(str)

				End Select
			Next

			ЭтотКлиент.ClientExe = verXml
			ЭтотКлиент.ClientXml = verXml

			ЭтотКлиент.ClientKey = вычислить.ВычислитьУниверсальныйКлючВерсииКлиента(verXml)

			Dim m_time = New IO.FileInfo([fold] & "\version.xml").LastWriteTime.ToString("yyyy-MM-dd")
			ЭтотКлиент.ClientName = verXml & " (" & m_time & ")"
			ЭтотКлиент.ClientNameWithFold = ЭтотКлиент.ClientName & ", папка """ & New IO.DirectoryInfo([fold]).Name & """"

			Dim ii = Strings.InStr(verXml, " ")
			verXml = Trim(Strings.Left(verXml, ii))
			verXml = Replace(verXml, "v.", "")
			ЭтотКлиент.ClientMods = verXml

			ЭтотКлиент.ClientVer = вычислить.ОбрезатьНольСправаНомераВерсии(verXml)

		End If

		' Only a client whose version and name were both filled in is registered. Otherwise
		' nothing is added and no folders are created.
		If ЭтотКлиент.ClientVer <> "" And ЭтотКлиент.ClientName <> "" Then

			Dim currClnValue As Long = вычислить.ВычислитьLongВерсииКлиента(ЭтотКлиент.ClientXml)

			' RSet pads on the left with spaces to 17 characters, and the spaces become zeros, so
			' string order matches numeric order. Example: 91701000000000 becomes
			' "00091701000000000".
			Dim zeroPlusByn = CStr(currClnValue)
			zeroPlusByn = Strings.RSet(zeroPlusByn, 17)
			zeroPlusByn = Replace(zeroPlusByn, " ", "0")

			ЭтотКлиент.ClientDateForSort = zeroPlusByn & "|" & CStr(PlayReplay.arrClientPaths.Count - 1)

			ЭтотКлиент.ClientType = вычислить.Get_SD_or_HD_type(fold)

			GlobalPref.AllMyClients.Add(cln, ЭтотКлиент)
			' This composite key is what SearchAllMyClients sorts and then splits back at "|".
			GlobalPref.AllMyClientsKeys.Add(ЭтотКлиент.ClientKey & "|" & cln)

			'добавляем созданные папки
			Dim pthRM = fold & "\res_mods"
			' Each registered client gets res_mods\<ClientModsFolderName>.
			If System.IO.Directory.Exists(pthRM) = False Then
				System.IO.Directory.CreateDirectory(pthRM)
			End If
			Dim folniRM = ЭтотКлиент.ClientModsFolderName()
			If System.IO.Directory.Exists(pthRM & "\" & folniRM) = False Then
				System.IO.Directory.CreateDirectory(pthRM & "\" & folniRM)
			End If
			' A mods tree is created only for version values above this threshold; lower ones get
			' res_mods only.
			If currClnValue > 91701000000000 Then
				Dim pthM = fold & "\mods"
				If System.IO.Directory.Exists(pthM) = False Then
					System.IO.Directory.CreateDirectory(pthM)
				End If
				If System.IO.Directory.Exists(pthM & "\" & folniRM) = False Then
					System.IO.Directory.CreateDirectory(pthM & "\" & folniRM)
				End If
			End If

		End If

	End Sub

End Class
