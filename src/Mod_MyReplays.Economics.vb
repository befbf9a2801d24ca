' Turns the economy records of a parsed replay into the silver and experience breakdown stored on
' ThisReplay.RollResult, and builds the economics pop-up picture for client versions at or above a
' fixed threshold. Enrich_SilverAndExp first gathers raw totals from the "personal" record in
' ReplayObjects(1), choosing among a flat layout, a layout of nested entries, a five-object layout
' that is read directly, or ThisReplay.CommonTags when there is no personal record. It then fills
' a non-premium and a premium column by scaling the original amounts with percentage factors. The
' getter functions at the end read one tag, or the sum of a list, from the personal record and
' return 0 or False when the tag is absent.
Option Explicit On

Partial Module Mod_MyReplays


    ''' <summary>
    ''' Needs ReplayObjects and ThisReplay to be filled already, because every branch indexes
    ''' ReplayObjects(1) or ThisReplay.CommonTags directly. It writes only into
    ''' ThisReplay.RollResult. The accumulators below start at 0 and are increased with +=, so the
    ''' nested-entry layout adds its entries together.
    ''' </summary>
    Public Sub Enrich_SilverAndExp()

        ' Never reassigned in this method, so the comparisons with it in the premium branches hold
        ' exactly when the account is premium.
        Dim Финансы_ПодсчетMixed As Boolean = True

        Dim ЗатратыНаСнаряжение As Integer = 0
        Dim ПолученоЗагрузка As Integer = 0
        Dim ПолученоСеребра As Integer = 0
        Dim ШтрафПодраздел As Integer = 0
        Dim ШтрафСеребро As Integer = 0
        Dim ПолученоКристаллы As Integer = 0
        Dim ПремиСеребро As Integer = 0
        ' Starts at 0 and changes only by the "avatar" entry's event credits.
        Dim СереброЗаСобытия As Integer = 0
        Dim ПолученоЗолото As Integer = 0
        Dim ПолученоСвободногоОпыта As Integer = 0
        Dim ПолученоОпыта As Integer = 0
        Dim ФактическийСвободныйОпыт As Integer = 0
        ' Set once in the flat layout. In the nested layout it latches: it becomes True if any
        ' entry reports isPremium, and it then picks which column is treated as the real one.
        Dim Личная_ПодПремаОпытаIsBool As Boolean = False
        ' This and the other percentage factors below are assigned rather than summed, so in the
        ' nested layout the last entry read decides their value.
        Dim НовогоднийСеребро_Процент As Integer = 0

        ' The original* tags are the base amounts that both the non-premium and the premium
        ' figures are derived from.
        Dim ОригиналСереброРаучасток As Integer = 0
        Dim ОригиналСереброДоучасток As Integer = 0
        Dim ОригиналСеребро As Integer = 0
        Dim ОригиналСереброШтраф As Integer = 0
        Dim ОригиналОпытСвободный As Integer = 0
        Dim ОригиналОпыт As Integer = 0
        Dim ОригиналОпытШтраф As Integer = 0

        Dim ВКопилку As Integer = 0
        Dim Премиум_Серебро_Процент As Integer = 0
        Dim Премиум_Серебро_Процент10 As Integer = 0
        Dim ПолученоПремОпыт As Integer = 0
        Dim ПремОпытКоэф100 As Integer = 0
        Dim ПремОпытКоэф10 As Integer = 0
        Dim PremIGR_Серебро_Процент As Integer = 0
        Dim ПолученоРемонт As Integer = 0
        Dim ОпытЗаВзвод As Integer = 0
        Dim ПромежуточныйСвободныйОпыт As Integer = 0
        Dim НачисленоОпыт As Integer = 0

        ' Each name gets its own new dictionary. Keys keep the tag's original casing, and only the
        ' first positive value seen for a tag is kept.
        Dim Id_creditsFactor_Словарь, Id_freeXPFactor_Словарь, id_xpFactor_Словарь As New Dictionary(Of String, Integer)

        ' Cleared only in the five-object layout, where RollResult is filled directly and the
        ' whole scaling block below is skipped.
        Dim Финансы_ПодсчетВключен As Boolean = True
        Dim Личная_КорректировкаСеребраИмеетсяIsBool As Boolean = False

        ' With no "personal" record, the fallback takes only xp, credits and repair from
        ' CommonTags. All percentage factors then stay 0, so every premium-scaled figure below
        ' comes out as 0.
        If ReplayObjects(1).Словари.ContainsKey("personal") Then

            If ReplayObjects(1).Словари("personal").Словари.ContainsKey("details") Then

                ' The presence of a "details" entry selects the flat layout, but the values are
                ' read from the "personal" record's own Кортежи and not from "details".
                Dim personal_details_keys As Dictionary(Of String, String).KeyCollection = ReplayObjects(1).Словари("personal").Кортежи.Keys

                For Each key As String In personal_details_keys

                    Dim caseInsensitiveKey As String = LCase(key)

                    ' The order of these tests matters because the names overlap. "freexpfactor"
                    ' has to be tested before "xpfactor", which it contains, and the igr and tmen
                    ' branches are empty so that those factors never reach the general xp branch.
                    If InStr(caseInsensitiveKey, "creditsfactor") > 0 Then

                        ' Premium credit factors are skipped here; they are read by name further
                        ' down instead.
                        If InStr(caseInsensitiveKey, "premium") = 0 Then
                            Dim ПроверяемыйМножитель As Integer = ПолучитьЧислоИз_personal_Кортеж(key)
                            If ПроверяемыйМножитель > 0 Then
                                If Not Id_creditsFactor_Словарь.ContainsKey(key) Then Id_creditsFactor_Словарь.Add(key, ПроверяемыйМножитель)
                            End If
                        End If

                    ElseIf InStr(caseInsensitiveKey, "freexpfactor") > 0 Then
                        Dim ПроверяемыйМножитель As Integer = ПолучитьЧислоИз_personal_Кортеж(key)
                        If ПроверяемыйМножитель > 0 Then
                            If Not Id_freeXPFactor_Словарь.ContainsKey(key) Then Id_freeXPFactor_Словарь.Add(key, ПроверяемыйМножитель)
                        End If

                    ElseIf InStr(caseInsensitiveKey, "igrxpfactor") > 0 Then
                    ElseIf InStr(caseInsensitiveKey, "tmenxpfactor") > 0 Then

                    ElseIf InStr(caseInsensitiveKey, "xpfactor") > 0 Then
                        ' Example: "premiumXPFactor100" becomes "premiumxpfactor100" in lower
                        ' case. That matches "xpfactor" but also "premiumxp", so it is skipped,
                        ' while a name such as "dailyXPFactor10" would be stored.
                        If InStr(caseInsensitiveKey, "premiumxp") = 0 Then
                            Dim ПроверяемыйМножитель As Integer = ПолучитьЧислоИз_personal_Кортеж(key)
                            If ПроверяемыйМножитель > 0 Then
                                If Not id_xpFactor_Словарь.ContainsKey(key) Then id_xpFactor_Словарь.Add(key, ПроверяемыйМножитель)
                            End If
                        End If
                    End If

                Next


                ПолученоСеребра += ПолучитьЧислоИз_personal_Кортеж("credits")
                ШтрафПодраздел += ПолучитьЧислоИз_personal_Кортеж("creditsContributionOut")
                ШтрафСеребро += ПолучитьЧислоИз_personal_Кортеж("creditsPenalty")
                ПолученоКристаллы += ПолучитьЧислоИз_personal_Кортеж("crystal")
                ПремиСеребро += ПолучитьЧислоИз_personal_Кортеж("eventCredits")
                ПолученоЗолото += ПолучитьЧислоИз_personal_Кортеж("eventGold")
                ПолученоСвободногоОпыта += ПолучитьЧислоИз_personal_Кортеж("eventFreeXP")
                ПолученоОпыта += ПолучитьЧислоИз_personal_Кортеж("eventXP")
                ПолученоПремОпыт += ПолучитьЧислоИз_personal_Кортеж("premiumVehicleXP")

                ОригиналСеребро += ПолучитьЧислоИз_personal_Кортеж("originalCredits")
                ОригиналСереброРаучасток += ПолучитьЧислоИз_personal_Кортеж("originalCreditsContributionIn")
                ОригиналСереброДоучасток += ПолучитьЧислоИз_personal_Кортеж("originalCreditsContributionOut")
                ОригиналСереброШтраф += ПолучитьЧислоИз_personal_Кортеж("originalCreditsPenalty")
                ОригиналОпытСвободный += ПолучитьЧислоИз_personal_Кортеж("originalFreeXP")
                ОригиналОпыт += ПолучитьЧислоИз_personal_Кортеж("originalXP")
                ОригиналОпытШтраф += ПолучитьЧислоИз_personal_Кортеж("originalXPPenalty")

                ПолученоРемонт += ПолучитьЧислоИз_personal_Кортеж("repair")
                ОпытЗаВзвод += ПолучитьЧислоИз_personal_Кортеж("squadXP")
                НачисленоОпыт += ПолучитьЧислоИз_personal_Кортеж("xp")
                ПромежуточныйСвободныйОпыт += ПолучитьЧислоИз_personal_Кортеж("subtotalFreeXP")
                ФактическийСвободныйОпыт += ПолучитьЧислоИз_personal_Кортеж("factualFreeXP")
                ПолученоЗагрузка += ПолучитьЧислоИз_personal_ПеречислениеПростое("autoLoadCost")
                ЗатратыНаСнаряжение += ПолучитьЧислоИз_personal_ПеречислениеПростое("autoEquipCost")

                НовогоднийСеребро_Процент = ПолучитьЧислоИз_personal_Кортеж("newYearCreditsFactor100")
                Премиум_Серебро_Процент = ПолучитьЧислоИз_personal_Кортеж("premiumCreditsFactor100")
                Премиум_Серебро_Процент10 = ПолучитьЧислоИз_personal_Кортеж("premiumCreditsFactor10")
                ПремОпытКоэф100 = ПолучитьЧислоИз_personal_Кортеж("premiumXPFactor100")
                ПремОпытКоэф10 = ПолучитьЧислоИз_personal_Кортеж("premiumXPFactor10")
                ' Unlike the other factors, this one is summed, so two entries reporting 50 give
                ' 100.
                PremIGR_Серебро_Процент += ПолучитьЧислоИз_personal_Кортеж("premSquadCreditsFactor100")

                Личная_ПодПремаОпытаIsBool = ПолучитьБулевоИз_personal_Кортеж("isPremium")

            Else
                ' In this layout both the shown and the net amounts come straight from
                ' ReplayObjects(4) and from the personal record. No percentages are applied, and
                ' the net experience is set equal to the shown experience.
                If ReplayObjects.Count = 5 Then

                    Финансы_ПодсчетВключен = False

                    ' CInt throws when "credits" is missing or not numeric, because no ContainsKey
                    ' guard is used here.
                    ThisReplay.RollResult.СереброЧистыми = CInt(ReplayObjects(1).Словари("personal").Кортежи("credits"))

                    ThisReplay.RollResult.СереброНаЛенту = CInt(ReplayObjects(4).Кортежи("credits"))
                    ПолученоРемонт = CInt(ReplayObjects(4).Кортежи("repair"))
                    ' Repair is stored as a negative amount, so a repair of 1200 is shown as
                    ' -1200.
                    ThisReplay.RollResult.Серебро_Ремонт = ПолученоРемонт * -1

                    ThisReplay.RollResult.ОпытНаЛенту = CInt(ReplayObjects(4).Кортежи("xp"))
                    ThisReplay.RollResult.ОпытЧистый = ThisReplay.RollResult.ОпытНаЛенту

                    ThisReplay.RollResult.ОпытСвободный_БезПремиума.НачисленоЗаБой = CInt(ReplayObjects(1).Словари("personal").Кортежи("freeXP"))

                Else
                    ' Each nested entry of the personal record is processed in the same way as the
                    ' flat layout, and its amounts are added into the same totals.
                    For Each key As String In ReplayObjects(1).Словари("personal").Словари.Keys
                        If key = "avatar" Then
                            Личная_КорректировкаСеребраИмеетсяIsBool = True
                            СереброЗаСобытия += ПолучитьЧислоИз_personal_battleID_Кортеж(key, "eventCredits")
                            ' The "avatar" entry contributes only its eventCredits and skips all
                            ' the summing below. This keeps its event credits out of ПремиСеребро,
                            ' so the difference taken after the loop compares the other entries
                            ' against it.
                            Continue For
                        End If

                        For Each CasualKey As String In ReplayObjects(1).Словари("personal").Словари(key).Кортежи.Keys

                            Dim caseInsensitiveKey As String = LCase(CasualKey)

                            If InStr(caseInsensitiveKey, "creditsfactor") > 0 Then

                                If InStr(caseInsensitiveKey, "premium") = 0 Then
                                    Dim ПроверяемыйМножитель As Integer = ПолучитьЧислоИз_personal_battleID_Кортеж(key, CasualKey)
                                    If ПроверяемыйМножитель > 0 Then
                                        If Not Id_creditsFactor_Словарь.ContainsKey(CasualKey) Then Id_creditsFactor_Словарь.Add(CasualKey, ПроверяемыйМножитель)
                                    End If
                                End If

                            ElseIf InStr(caseInsensitiveKey, "freexpfactor") > 0 Then
                                Dim ПроверяемыйМножитель As Integer = ПолучитьЧислоИз_personal_battleID_Кортеж(key, CasualKey)
                                If ПроверяемыйМножитель > 0 Then
                                    If Not Id_freeXPFactor_Словарь.ContainsKey(CasualKey) Then Id_freeXPFactor_Словарь.Add(CasualKey, ПроверяемыйМножитель)
                                End If

                            ElseIf InStr(caseInsensitiveKey, "igrxpfactor") > 0 Then
                            ElseIf InStr(caseInsensitiveKey, "tmenxpfactor") > 0 Then

                            ElseIf InStr(caseInsensitiveKey, "xpfactor") > 0 Then
                                If InStr(caseInsensitiveKey, "premiumxp") = 0 Then
                                    Dim ПроверяемыйМножитель As Integer = ПолучитьЧислоИз_personal_battleID_Кортеж(key, CasualKey)
                                    If ПроверяемыйМножитель > 0 Then
                                        If Not id_xpFactor_Словарь.ContainsKey(CasualKey) Then id_xpFactor_Словарь.Add(CasualKey, ПроверяемыйМножитель)
                                    End If
                                End If
                            End If

                        Next

                        ' The flag is set whenever the tag exists, even when its value is 0.
                        If ReplayObjects(1).Словари("personal").Словари(key).Кортежи.ContainsKey("piggyBank") Then
                            ThisReplay.RollResult.Серебро_ДобавлениеВХранилищеВключено = True
                            ВКопилку += ПолучитьЧислоИз_personal_battleID_Кортеж(key, "piggyBank")
                        End If

                        ПолученоСеребра += ПолучитьЧислоИз_personal_battleID_Кортеж(key, "credits")
                        ШтрафПодраздел += ПолучитьЧислоИз_personal_battleID_Кортеж(key, "creditsContributionOut")
                        ШтрафСеребро += ПолучитьЧислоИз_personal_battleID_Кортеж(key, "creditsPenalty")
                        ПолученоКристаллы += ПолучитьЧислоИз_personal_battleID_Кортеж(key, "crystal")
                        ПремиСеребро += ПолучитьЧислоИз_personal_battleID_Кортеж(key, "eventCredits")
                        ПолученоЗолото += ПолучитьЧислоИз_personal_battleID_Кортеж(key, "eventGold")
                        ПолученоСвободногоОпыта += ПолучитьЧислоИз_personal_battleID_Кортеж(key, "eventFreeXP")
                        ПолученоОпыта += ПолучитьЧислоИз_personal_battleID_Кортеж(key, "eventXP")
                        ПолученоПремОпыт += ПолучитьЧислоИз_personal_battleID_Кортеж(key, "premiumVehicleXP")

                        ОригиналСеребро += ПолучитьЧислоИз_personal_battleID_Кортеж(key, "originalCredits")
                        ОригиналСереброРаучасток += ПолучитьЧислоИз_personal_battleID_Кортеж(key, "originalCreditsContributionIn")
                        ОригиналСереброДоучасток += ПолучитьЧислоИз_personal_battleID_Кортеж(key, "originalCreditsContributionOut")
                        ОригиналСереброШтраф += ПолучитьЧислоИз_personal_battleID_Кортеж(key, "originalCreditsPenalty")
                        ОригиналОпытСвободный += ПолучитьЧислоИз_personal_battleID_Кортеж(key, "originalFreeXP")
                        ОригиналОпыт += ПолучитьЧислоИз_personal_battleID_Кортеж(key, "originalXP")
                        ОригиналОпытШтраф += ПолучитьЧислоИз_personal_battleID_Кортеж(key, "originalXPPenalty")

                        ПолученоРемонт += ПолучитьЧислоИз_personal_battleID_Кортеж(key, "repair")
                        ОпытЗаВзвод += ПолучитьЧислоИз_personal_battleID_Кортеж(key, "squadXP")
                        НачисленоОпыт += ПолучитьЧислоИз_personal_battleID_Кортеж(key, "xp")
                        ПромежуточныйСвободныйОпыт += ПолучитьЧислоИз_personal_battleID_Кортеж(key, "subtotalFreeXP")
                        ФактическийСвободныйОпыт += ПолучитьЧислоИз_personal_battleID_Кортеж(key, "factualFreeXP")
                        ПолученоЗагрузка += ПолучитьЧислоИз_personal_battleID_ПеречислениеПростое(key, "autoLoadCost")
                        ЗатратыНаСнаряжение += ПолучитьЧислоИз_personal_battleID_ПеречислениеПростое(key, "autoEquipCost")

                        НовогоднийСеребро_Процент = ПолучитьЧислоИз_personal_battleID_Кортеж(key, "newYearCreditsFactor100")
                        Премиум_Серебро_Процент = ПолучитьЧислоИз_personal_battleID_Кортеж(key, "premiumCreditsFactor100")
                        Премиум_Серебро_Процент10 = ПолучитьЧислоИз_personal_battleID_Кортеж(key, "premiumCreditsFactor10")
                        ПремОпытКоэф100 = ПолучитьЧислоИз_personal_battleID_Кортеж(key, "premiumXPFactor100")
                        ПремОпытКоэф10 = ПолучитьЧислоИз_personal_battleID_Кортеж(key, "premiumXPFactor10")
                        ' Summed across entries, as in the flat layout.
                        PremIGR_Серебро_Процент += ПолучитьЧислоИз_personal_battleID_Кортеж(key, "premSquadCreditsFactor100")

                        ' Once one entry reports premium, later entries cannot clear the flag.
                        If Not Личная_ПодПремаОпытаIsBool Then Личная_ПодПремаОпытаIsBool = ПолучитьБулевоИз_personal_battleID_Кортеж(key, "isPremium")

                    Next
                End If
            End If

        Else
            НачисленоОпыт = Convert.ToInt32(ThisReplay.CommonTags("xp"))
            ОригиналОпыт = НачисленоОпыт
            ПолученоСеребра = Convert.ToInt32(ThisReplay.CommonTags("credits"))
            ПолученоРемонт = Convert.ToInt32(ThisReplay.CommonTags("repair"))
        End If

        ' Everything below derives the two columns. The non-premium figure is usually the original
        ' amount, and the premium figure is that amount divided by 100 and multiplied by the
        ' premium percentage.
        If Финансы_ПодсчетВключен Then

            ' The load, equipment and repair costs are the same under either account type, so both
            ' columns get one shared total.
            Dim ВсеЗатраты As Integer = ПолученоЗагрузка + ЗатратыНаСнаряжение + ПолученоРемонт
            ThisReplay.RollResult.Серебро_БезПремиума.ВсеЗатраты = ВсеЗатраты
            ThisReplay.RollResult.Серебро_ПодПремиумом.ВсеЗатраты = ВсеЗатраты


            ' Falls back to the factor given in tenths: a premiumCreditsFactor10 of 15 becomes 150
            ' percent when no percent value was read.
            If Премиум_Серебро_Процент = 0 AndAlso Премиум_Серебро_Процент10 > 0 Then Премиум_Серебро_Процент = Премиум_Серебро_Процент10 * 10

            If ПремОпытКоэф100 = 0 AndAlso ПремОпытКоэф10 > 0 Then ПремОпытКоэф100 = ПремОпытКоэф10 * 10


            ' This flag decides, further down, which column gives СереброЧистыми and which
            ' direction the event bonuses are scaled in.
            ThisReplay.RollResult.ПремиумАккаунтВключен = Личная_ПодПремаОпытаIsBool

            ThisReplay.RollResult.ПолученоБон = ПолученоКристаллы
            ThisReplay.RollResult.ПолученоЗолота = ПолученоЗолото

            ThisReplay.RollResult.Серебро_БезПремиума.НачисленоЗаБой = ОригиналСеребро
            ' Floating-point division, rounded up. Example: 1001 original silver at 150 percent
            ' gives 1001/100*150 = 1501.5, which becomes 1502.
            ThisReplay.RollResult.Серебро_ПодПремиумом.НачисленоЗаБой = Math.Ceiling(ОригиналСеребро / 100 * Премиум_Серебро_Процент)

            ' The event credits of the non-avatar entries minus the avatar's event credits. Only a
            ' positive remainder is rescaled below.
            Dim i As Integer = ПремиСеребро - СереброЗаСобытия

            ' Rescaling happens only when an avatar entry was seen. Otherwise both columns simply
            ' receive ПремиСеребро.
            If Личная_КорректировкаСеребраИмеетсяIsBool AndAlso i > 0 Then
                If Not Личная_ПодПремаОпытаIsBool Then

                    ' Carries the remainder over to the premium scale. Example: a remainder of 300
                    ' with a base of 1000 and a premium figure of 1500 gives 450, so the premium
                    ' bonus is the avatar credits plus 450. With a base of 0 the remainder is used
                    ' unscaled, which avoids dividing by zero.
                    i = If(ThisReplay.RollResult.Серебро_БезПремиума.НачисленоЗаБой > 0, i / ThisReplay.RollResult.Серебро_БезПремиума.НачисленоЗаБой * ThisReplay.RollResult.Серебро_ПодПремиумом.НачисленоЗаБой, i)
                    ThisReplay.RollResult.Серебро_ПодПремиумом.БонусЗаБоевыеЗадачиИСобытия = СереброЗаСобытия + i
                    ThisReplay.RollResult.Серебро_БезПремиума.БонусЗаБоевыеЗадачиИСобытия = ПремиСеребро
                Else

                    If Личная_ПодПремаОпытаIsBool = Финансы_ПодсчетMixed Then

                        ' The reverse direction for premium accounts. Example: a remainder of 450
                        ' with a premium figure of 1500 and a base of 1000 gives 300 for the
                        ' non-premium column.
                        i = If(ThisReplay.RollResult.Серебро_ПодПремиумом.НачисленоЗаБой > 0, i / ThisReplay.RollResult.Серебро_ПодПремиумом.НачисленоЗаБой * ThisReplay.RollResult.Серебро_БезПремиума.НачисленоЗаБой, i)
                        ThisReplay.RollResult.Серебро_БезПремиума.БонусЗаБоевыеЗадачиИСобытия = СереброЗаСобытия + i
                        ThisReplay.RollResult.Серебро_ПодПремиумом.БонусЗаБоевыеЗадачиИСобытия = ПремиСеребро
                    End If
                End If
            Else
                ThisReplay.RollResult.Серебро_ПодПремиумом.БонусЗаБоевыеЗадачиИСобытия = ПремиСеребро
                ThisReplay.RollResult.Серебро_БезПремиума.БонусЗаБоевыеЗадачиИСобытия = ПремиСеребро
            End If

            ' Integer, so the ratio computed below is stored as a whole number.
            Dim НаградаЗаПобеду As Integer

            ' Adds a percentage of each column's own base. Example: a base of 1000 at 20 percent
            ' adds 200 to the bonus.
            If НовогоднийСеребро_Процент > 0 Then
                ThisReplay.RollResult.Серебро_БезПремиума.БонусЗаБоевыеЗадачиИСобытия += ThisReplay.RollResult.Серебро_БезПремиума.НачисленоЗаБой / 100 * НовогоднийСеребро_Процент
                ThisReplay.RollResult.Серебро_ПодПремиумом.БонусЗаБоевыеЗадачиИСобытия += ThisReplay.RollResult.Серебро_ПодПремиумом.НачисленоЗаБой / 100 * НовогоднийСеребро_Процент
            End If

            ' Computed from the non-premium base even though it is written to the premium column.
            ' Example: 1000 at 50 gives 500. When the factor is 0 the field is left as it was.
            If PremIGR_Серебро_Процент > 0 Then ThisReplay.RollResult.Серебро_ПодПремиумом.БонусЗаИгруВоВзводе = ThisReplay.RollResult.Серебро_БезПремиума.НачисленоЗаБой / 100 * PremIGR_Серебро_Процент


            ' The team-damage penalty is the penalty plus the contribution paid out, made
            ' negative. Example: 100 + 50 gives -150.
            ThisReplay.RollResult.Серебро_БезПремиума.ШтрафЗаУронСоюзникам = (ОригиналСереброШтраф + ОригиналСереброДоучасток) * -1
            ' The same sum is scaled and rounded up before the sign change. Example: 150 at 150
            ' percent gives Ceiling(225) = 225, so the result is -225.
            ThisReplay.RollResult.Серебро_ПодПремиумом.ШтрафЗаУронСоюзникам = Math.Ceiling((ОригиналСереброШтраф + ОригиналСереброДоучасток) / 100 * Премиум_Серебро_Процент) * -1

            ThisReplay.RollResult.Серебро_БезПремиума.КомпенсацияЗаУронОтСоюзников = ОригиналСереброРаучасток
            ' The compensation is scaled and rounded up in the same way as the base credits.
            ThisReplay.RollResult.Серебро_ПодПремиумом.КомпенсацияЗаУронОтСоюзников = Math.Ceiling(ОригиналСереброРаучасток / 100 * Премиум_Серебро_Процент)

            ThisReplay.RollResult.Серебро_ПополнениеБоекомплекта = ПолученоЗагрузка * -1
            ' Итого is called only after every column field set above is filled, so it sees all of
            ' them. It reads the premium column only when the account is premium.
            ThisReplay.RollResult.СереброЧистыми = If(Личная_ПодПремаОпытаIsBool, ThisReplay.RollResult.Серебро_ПодПремиумом.Итого(), ThisReplay.RollResult.Серебро_БезПремиума.Итого())


            ' The fine and the contribution are added and made negative for display.
            ThisReplay.RollResult.Серебро_Штраф = (ШтрафСеребро + ШтрафПодраздел) * -1
            ThisReplay.RollResult.Серебро_Ремонт = ПолученоРемонт * -1

            ThisReplay.RollResult.Серебро_ПополнениеСнаряжения = ЗатратыНаСнаряжение * -1
            ' The shown amount is the plain "credits" sum and is not derived from the columns.
            ThisReplay.RollResult.СереброНаЛенту = ПолученоСеребра


            ' Stays 0 unless some nested entry had a piggyBank tag.
            ThisReplay.RollResult.Серебро_ДобавленоВХранилищеФакт = ВКопилку


            ' The shown experience is the "xp" total, while the net experience is the original,
            ' unscaled amount.
            ThisReplay.RollResult.ОпытНаЛенту = НачисленоОпыт
            ThisReplay.RollResult.ОпытЧистый = ОригиналОпыт

            ThisReplay.RollResult.Опыт_БезПремиума.НачисленоЗаБой = ОригиналОпыт
            ' Adding 0.1 before CInt makes a halfway value round up instead of to the even number.
            ' Example: 1007 xp at 150 gives 1510.5, which becomes 1510.6 and then 1511.
            ThisReplay.RollResult.Опыт_ПодПремиумом.НачисленоЗаБой = CInt(ОригиналОпыт / 100 * ПремОпытКоэф100 + 0.1)

            ThisReplay.RollResult.Опыт_ПодПремиумом.ЗаИгруВзводом = ОпытЗаВзвод

            ThisReplay.RollResult.Опыт_БезПремиума.ШтрафЗаУронСоюзникам = ОригиналОпытШтраф * -1
            ' This one has no 0.1 nudge, so CInt rounds a halfway penalty to the even number.
            ThisReplay.RollResult.Опыт_ПодПремиумом.ШтрафЗаУронСоюзникам = CInt(ОригиналОпытШтраф / 100 * ПремОпытКоэф100 * -1)

            ThisReplay.RollResult.ОпытСвободный_БезПремиума.НачисленоЗаБой = ОригиналОпытСвободный
            ' Free experience is scaled by the same premium xp factor as the ordinary experience.
            ThisReplay.RollResult.ОпытСвободный_ПодПремиумом.НачисленоЗаБой = CInt(ОригиналОпытСвободный / 100 * ПремОпытКоэф100)


            ' Event free experience is not scaled, so both columns show the same amount.
            ThisReplay.RollResult.ОпытСвободный_БезПремиума.БонусЗаБоевыеЗадачиИСобытия = ПолученоСвободногоОпыта
            ThisReplay.RollResult.ОпытСвободный_ПодПремиумом.БонусЗаБоевыеЗадачиИСобытия = ПолученоСвободногоОпыта

            ' For a non-premium account the recorded event and premium-vehicle xp are the base
            ' values, and the premium values are scaled up and rounded up. Example: 100 at 150
            ' percent gives 150.
            If Not Личная_ПодПремаОпытаIsBool Then
                ThisReplay.RollResult.Опыт_БезПремиума.БонусЗаБоевыеЗадачиИСобытия = ПолученоОпыта
                ThisReplay.RollResult.Опыт_ПодПремиумом.БонусЗаБоевыеЗадачиИСобытия = Math.Ceiling(ПолученоОпыта / 100 * ПремОпытКоэф100)

                ThisReplay.RollResult.Опыт_БезПремиума.НадбавкаЗаУровеньПремиумМашины = ПолученоПремОпыт
                ThisReplay.RollResult.Опыт_ПодПремиумом.НадбавкаЗаУровеньПремиумМашины = Math.Ceiling(ПолученоПремОпыт / 100 * ПремОпытКоэф100)

            Else
                ' For a premium account the recorded values are already premium, so the base is
                ' found by dividing. Example: 150 at 150 percent gives 100.
                If Личная_ПодПремаОпытаIsBool = Финансы_ПодсчетMixed Then

                    ThisReplay.RollResult.Опыт_БезПремиума.БонусЗаБоевыеЗадачиИСобытия = Math.Ceiling(ПолученоОпыта / ПремОпытКоэф100 * 100)
                    ThisReplay.RollResult.Опыт_ПодПремиумом.БонусЗаБоевыеЗадачиИСобытия = ПолученоОпыта

                    ThisReplay.RollResult.Опыт_БезПремиума.НадбавкаЗаУровеньПремиумМашины = Math.Ceiling(ПолученоПремОпыт / ПремОпытКоэф100 * 100)
                    ThisReplay.RollResult.Опыт_ПодПремиумом.НадбавкаЗаУровеньПремиумМашины = ПолученоПремОпыт

                End If
            End If


            НаградаЗаПобеду = If(ФактическийСвободныйОпыт > 0 And ПромежуточныйСвободныйОпыт > 0, ФактическийСвободныйОпыт / ПромежуточныйСвободныйОпыт, 1)

            ' The first-win reward is the ratio of factualFreeXP to subtotalFreeXP when both are
            ' positive, otherwise 1. Example: 3000 / 1000 gives 3. The same multiplier goes into
            ' all four columns.
            ThisReplay.RollResult.Опыт_БезПремиума.НаградаЗаПервуюПобедуВДень = НаградаЗаПобеду
            ThisReplay.RollResult.Опыт_ПодПремиумом.НаградаЗаПервуюПобедуВДень = НаградаЗаПобеду
            ThisReplay.RollResult.ОпытСвободный_БезПремиума.НаградаЗаПервуюПобедуВДень = НаградаЗаПобеду
            ThisReplay.RollResult.ОпытСвободный_ПодПремиумом.НаградаЗаПервуюПобедуВДень = НаградаЗаПобеду

        End If

    End Sub
    ''' <summary>
    ''' Runs the drawing only for client versions whose LongDigits is at or above the threshold;
    ''' below it PopUpEconomics is left untouched.
    ''' </summary>
    Public Sub Enrich_EconomicsPopUpPicture()

        If Not ThisReplay.ClientVersion.LongDigits < 81000000000000 Then

            Dim Э_РисованиеИнтерфейса As New Cls_РисованиеИнтерфейса()
            ThisReplay.UI_Prefs.PopUpEconomics = Э_РисованиеИнтерфейса.ЭкономикуОпыт()
        End If

    End Sub

    ''' <summary>
    ''' Reads a numeric tag from one nested entry of the personal record, or returns 0 when the tag
    ''' is absent. Convert.ToInt32 throws FormatException for non-numeric text.
    ''' </summary>
    Public Function ПолучитьЧислоИз_personal_battleID_Кортеж(key As String, tag As String) As Integer

        If ReplayObjects(1).Словари("personal").Словари(key).Кортежи.ContainsKey(tag) Then Return Convert.ToInt32(ReplayObjects(1).Словари("personal").Словари(key).Кортежи(tag)) Else Return 0
    End Function
    ''' <summary>
    ''' The same lookup as the nested version, but against the personal record's own Кортежи; it is
    ''' used by the flat layout.
    ''' </summary>
    Public Function ПолучитьЧислоИз_personal_Кортеж(tag As String) As Integer

        If ReplayObjects(1).Словари("personal").Кортежи.ContainsKey(tag) Then Return Convert.ToInt32(ReplayObjects(1).Словари("personal").Кортежи(tag)) Else Return 0
    End Function
    ''' <summary>
    ''' Convert.ToBoolean accepts only "True" or "False" in any letter case, so a value such as "1"
    ''' throws here, unlike the flat-layout reader below.
    ''' </summary>
    Public Function ПолучитьБулевоИз_personal_battleID_Кортеж(key As String, tag As String) As Boolean

        If ReplayObjects(1).Словари("personal").Словари(key).Кортежи.ContainsKey(tag) Then Return Convert.ToBoolean(ReplayObjects(1).Словари("personal").Словари(key).Кортежи(tag)) Else Return False
    End Function
    ''' <summary>
    ''' Maps the exact strings "true" and "01" to True. Every other value, including "True" or a
    ''' missing tag, gives False.
    ''' </summary>
    Public Function ПолучитьБулевоИз_personal_Кортеж(tag As String) As Boolean
        Dim результат As Boolean = False

        If ReplayObjects(1).Словари("personal").Кортежи.ContainsKey(tag) Then
            Dim считано As String = ReplayObjects(1).Словари("personal").Кортежи(tag)
            Select Case считано
                Case "true"
                    результат = True
                Case "false"
                    результат = False
                Case "01"
                    результат = True
                Case "0"
                    результат = False
            End Select
        End If
        Return результат
    End Function

    ''' <summary>
    ''' Adds up every value of the named simple list in one nested entry. Example: values 100 and 50
    ''' give 150. An absent list gives 0.
    ''' </summary>
    Public Function ПолучитьЧислоИз_personal_battleID_ПеречислениеПростое(key As String, tag As String) As Integer

        Dim s As Integer = 0

        If ReplayObjects(1).Словари("personal").Словари(key).ПеречисленияПростые.ContainsKey(tag) Then

            For Each i As Integer In ReplayObjects(1).Словари("personal").Словари(key).ПеречисленияПростые(tag).Keys
                s += Convert.ToInt32(ReplayObjects(1).Словари("personal").Словари(key).ПеречисленияПростые(tag)(i))
            Next

        End If
        Return s
    End Function
    ''' <summary>
    ''' The same summing as the nested version, applied to the personal record's own list; it is
    ''' used by the flat layout for the load and equipment costs.
    ''' </summary>
    Public Function ПолучитьЧислоИз_personal_ПеречислениеПростое(tag As String) As Integer

        Dim s As Integer = 0

        If ReplayObjects(1).Словари("personal").ПеречисленияПростые.ContainsKey(tag) Then

            For Each i As Integer In ReplayObjects(1).Словари("personal").ПеречисленияПростые(tag).Keys
                s += Convert.ToInt32(ReplayObjects(1).Словари("personal").ПеречисленияПростые(tag)(i))
            Next

        End If
        Return s
    End Function

End Module
