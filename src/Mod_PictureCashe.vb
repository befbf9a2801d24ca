''' <summary>
''' Keeps decoded bitmaps in memory in two dictionaries keyed by file name: a fixed set of shared
''' images loaded once, and a per-replay set rebuilt from a queue of names. Callers first fill
''' CurrentReplayPicsQueue through AddPicToQueue, then call ЗаписатьКартинкиРеплеяВКеш. That call
''' loads the shared set on first use, disposes and drops the previous replay's bitmaps, and builds
''' a fresh replay dictionary from the queue. Both loads go through Cls_GetBitmap.ByList and share
''' the NotExistsPics list. ОчиститьКешОбщихКартинок disposes the shared set and reloads it at once,
''' so the shared dictionary is filled again when that call returns.
''' </summary>
Module Mod_PictureCashe

    ''' <summary>
    ''' Shared images keyed by the names in ОбщиеКартинки; the initial empty instance is replaced
    ''' wholesale by ЗаписатьОбщиеКартинкиВКеш rather than filled in place.
    ''' </summary>
    Public Property PictureCasher As New Dictionary(Of String, Bitmap)
    ''' <summary>
    ''' Bitmaps for the current replay only; each rebuild disposes every value here before swapping
    ''' in a new dictionary.
    ''' </summary>
    Public CurrentReplayPicsCasher As New Dictionary(Of String, Bitmap)
    ''' <summary>
    ''' Passed to every ByList call, both shared and per-replay, so whatever ByList adds here builds
    ''' up across loads; nothing in this module clears it.
    ''' </summary>
    Public NotExistsPics As New List(Of String)
    ''' <summary>
    ''' Pending names for the next replay load; AddPicToQueue keeps it free of duplicates and the
    ''' load empties it.
    ''' </summary>
    Public CurrentReplayPicsQueue As New List(Of String)
    ''' <summary>
    ''' Starts True so the first replay load also loads the shared set; only
    ''' ЗаписатьОбщиеКартинкиВКеш sets it False, after ByList has returned.
    ''' </summary>
    Private Property PictureCasherEmpty As Boolean = True

    ''' <summary>
    ''' Fixed list of shared file names loaded into PictureCasher; a name added here is loaded on
    ''' the next shared load.
    ''' </summary>
    Private ReadOnly ОбщиеКартинки As New List(Of String) From {"flag_china.jpg",
"flag_czech.jpg",
"flag_france.jpg",
"flag_germany.jpg",
"flag_italy.jpg",
"flag_japan.jpg",
"flag_poland.jpg",
"flag_sweden.jpg",
"flag_uk.jpg",
"flag_usa.jpg",
"flag_ussr.jpg",
"list_fl_rank0.png",
"list_fl_rank1.png",
"list_fl_rank2.png",
"list_fl_rank3.png",
"list_fl_rank4.png",
"list_fl_rank5.png",
"platoon_0.png",
"squad_gold_1.png",
"squad_gold_10.png",
"squad_gold_11.png",
"squad_gold_12.png",
"squad_gold_13.png",
"squad_gold_14.png",
"squad_gold_2.png",
"squad_gold_3.png",
"squad_gold_4.png",
"squad_gold_5.png",
"squad_gold_6.png",
"squad_gold_7.png",
"squad_gold_8.png",
"squad_gold_9.png",
"squad_silver_1.png",
"squad_silver_10.png",
"squad_silver_11.png",
"squad_silver_12.png",
"squad_silver_13.png",
"squad_silver_14.png",
"squad_silver_2.png",
"squad_silver_3.png",
"squad_silver_4.png",
"squad_silver_5.png",
"squad_silver_6.png",
"squad_silver_7.png",
"squad_silver_8.png",
"squad_silver_9.png",
"ui_badge_highlights_aquamarine.png",
"ui_badge_highlights_gold.png",
"ui_badge_highlights_green.png",
"ui_badge_highlights_red.png",
"ui_badge_highlights_violet.png",
"ui_battleResult_anonim.png",
"ui_battleResult_rangi2017.png",
"ui_battleResult_rangi2018.png",
"ui_battleResult_rangi2019.png",
"ui_battleResult_veh_lt_ally.png",
"ui_battleResult_veh_lt_ally_small.png",
"ui_battleResult_veh_lt_enemy.png",
"ui_battleResult_veh_lt_enemy_small.png",
"ui_battleResult_veh_pt_ally.png",
"ui_battleResult_veh_pt_ally_small.png",
"ui_battleResult_veh_pt_enemy.png",
"ui_battleResult_veh_pt_enemy_small.png",
"ui_battleResult_veh_sau_ally.png",
"ui_battleResult_veh_sau_ally_small.png",
"ui_battleResult_veh_sau_enemy.png",
"ui_battleResult_veh_sau_enemy_small.png",
"ui_battleResult_veh_st_ally.png",
"ui_battleResult_veh_st_ally_small.png",
"ui_battleResult_veh_st_enemy.png",
"ui_battleResult_veh_st_enemy_small.png",
"ui_battleResult_veh_tt_ally.png",
"ui_battleResult_veh_tt_ally_small.png",
"ui_battleResult_veh_tt_enemy.png",
"ui_battleResult_veh_tt_enemy_small.png",
"ui_chronicle_deathReason_0.png",
"ui_chronicle_deathReason_1.png",
"ui_chronicle_deathReason_2.png",
"ui_chronicle_deathReason_3.png",
"ui_chronicle_deathReason_5.png",
"ui_chronicle_deathReason_7.png",
"ui_chronicle_death_ally_gray.png",
"ui_chronicle_death_ally_team.png",
"ui_chronicle_death_enemy_gray.png",
"ui_chronicle_death_enemy_team.png",
"ui_chronicle_win_to_ally.png",
"ui_chronicle_win_to_enemy.png",
"ui_commonResult_bob2020_blogger1.png",
"ui_commonResult_bob2020_blogger2.png",
"ui_commonResult_bob2020_blogger3.png",
"ui_commonResult_bob2020_blogger4.png",
"ui_commonResult_bob2020_blogger5.png",
"ui_commonResult_bob2020_blogger6.png",
"ui_commonResult_bob2020_blogger7.png",
"ui_commonResult_bob2020_blogger8.png",
"ui_commonResult_bob2021_blogger1.png",
"ui_commonResult_bob2021_blogger10.png",
"ui_commonResult_bob2021_blogger11.png",
"ui_commonResult_bob2021_blogger12.png",
"ui_commonResult_bob2021_blogger13.png",
"ui_commonResult_bob2021_blogger14.png",
"ui_commonResult_bob2021_blogger2.png",
"ui_commonResult_bob2021_blogger3.png",
"ui_commonResult_bob2021_blogger4.png",
"ui_commonResult_bob2021_blogger5.png",
"ui_commonResult_bob2021_blogger6.png",
"ui_commonResult_bob2021_blogger7.png",
"ui_commonResult_bob2021_blogger8.png",
"ui_commonResult_bob2021_blogger9.png",
"ui_commonResult_number_back.png",
"ui_commonResult_one_pix_line.png",
"ui_commonResult_premiumPlate.png",
"ui_commonResult_red_fog.png",
"ui_commonResult_resultPlate.png",
"ui_commonResult_two_black_lines.png",
"ui_commonResult_two_black_lines_2.png",
"ui_crits_ammoBayCritical.png",
"ui_crits_ammoBayDestroyed.png",
"ui_crits_commanderDestroyed.png",
"ui_crits_driverDestroyed.png",
"ui_crits_engineCritical.png",
"ui_crits_engineDestroyed.png",
"ui_crits_fuelTankCritical.png",
"ui_crits_fuelTankDestroyed.png",
"ui_crits_gunCritical.png",
"ui_crits_gunDestroyed.png",
"ui_crits_gunnerDestroyed.png",
"ui_crits_loaderDestroyed.png",
"ui_crits_radioCritical.png",
"ui_crits_radioDestroyed.png",
"ui_crits_radiomanDestroyed.png",
"ui_crits_surveyingDeviceCritical.png",
"ui_crits_surveyingDeviceDestroyed.png",
"ui_crits_trackCritical.png",
"ui_crits_trackDestroyed.png",
"ui_crits_turretRotatorCritical.png",
"ui_crits_turretRotatorDestroyed.png",
"ui_crits_wheelCritical.png",
"ui_crits_wheelDestroyed.png",
"ui_main_achiev_expa.png",
"ui_main_achiev_silver.png",
"ui_main_armor.png",
"ui_main_armor_sepia.png",
"ui_main_assist.png",
"ui_main_assist_sepia.png",
"ui_main_cluster_asia.png",
"ui_main_cluster_australia.png",
"ui_main_cluster_china.png",
"ui_main_cluster_eu.png",
"ui_main_cluster_pl.png",
"ui_main_cluster_ru.png",
"ui_main_cluster_sandbox.png",
"ui_main_cluster_test.png",
"ui_main_cluster_usa.png",
"ui_main_crits.png",
"ui_main_crits_sepia.png",
"ui_main_damage.png",
"ui_main_damage_sepia.png",
"ui_main_kill.png",
"ui_main_kill_sepia.png",
"ui_main_player_back.png",
"ui_main_result_creditsNo.png",
"ui_main_result_creditsYes.png",
"ui_main_result_crystall.png",
"ui_main_result_expMultyplier.png",
"ui_main_result_expMultyplierNo.png",
"ui_main_result_expNo.png",
"ui_main_result_expYes.png",
"ui_main_result_freeExpMultyplier.png",
"ui_main_result_freeExpMultyplierNo.png",
"ui_main_result_freeExpNo.png",
"ui_main_result_freeExpYes.png",
"ui_main_result_goldNo.png",
"ui_main_result_goldYes.png",
"ui_main_ribbonsArmour.png",
"ui_main_ribbonsAssistSpot.png",
"ui_main_ribbonsAssistTrack.png",
"ui_main_ribbonsBurn.png",
"ui_main_ribbonsCapture.png",
"ui_main_ribbonsCrits.png",
"ui_main_ribbonsDamage.png",
"ui_main_ribbonsDefence.png",
"ui_main_ribbonsKill.png",
"ui_main_ribbonsRam.png",
"ui_main_ribbonsSpotted.png",
"ui_main_ribbon_defeat.png",
"ui_main_ribbon_draw.png",
"ui_main_ribbon_for_medal.png",
"ui_main_ribbon_victory.png",
"ui_main_spotted.png",
"ui_main_spotted_sepia.png",
"ui_main_stats_overlay.png",
"ui_main_stun.png",
"ui_main_stun_sepia.png",
"ui_main_summ.png",
"ui_main_tkill.png",
"ui_main_wall_defeat.jpg",
"ui_main_wall_defeat_2.png",
"ui_main_wall_defeat_2_blend.png",
"ui_main_wall_defeat_eternal2017.jpg",
"ui_main_wall_defeat_fl.jpg",
"ui_main_wall_defeat_leviathan2017.jpg",
"ui_main_wall_draw.jpg",
"ui_main_wall_draw_2.png",
"ui_main_wall_draw_2_blend.png",
"ui_main_wall_draw_eternal2017.jpg",
"ui_main_wall_draw_leviathan2017.jpg",
"ui_main_wall_replayBroken.jpg",
"ui_main_wall_under_bar.png",
"ui_main_wall_victory.jpg",
"ui_main_wall_victory_2.png",
"ui_main_wall_victory_2_blend.png",
"ui_main_wall_victory_eternal2017.jpg",
"ui_main_wall_victory_fl.jpg",
"ui_main_wall_victory_leviathan2017.jpg",
"ui_minimap_frame.png",
"ui_minimap_frame_frontline.png",
"ui_minimap_net.png",
"ui_minimap_obj_bc1_b.png",
"ui_minimap_obj_bc1_g.png",
"ui_minimap_obj_bc1_r.png",
"ui_minimap_obj_bc2_b.png",
"ui_minimap_obj_bc2_g.png",
"ui_minimap_obj_bc2_r.png",
"ui_minimap_obj_bc3_b.png",
"ui_minimap_obj_bc3_g.png",
"ui_minimap_obj_bc3_r.png",
"ui_minimap_obj_bc_b.png",
"ui_minimap_obj_bc_g.png",
"ui_minimap_obj_bc_g_old.png",
"ui_minimap_obj_bc_r.png",
"ui_minimap_obj_bc_r_old.png",
"ui_minimap_obj_bg.png",
"ui_minimap_obj_bg1.png",
"ui_minimap_obj_bg2.png",
"ui_minimap_obj_bg3.png",
"ui_minimap_obj_deadOnMap.png",
"ui_minimap_obj_deadSelfOnMap.png",
"ui_minimap_obj_deadSq1OnMap.png",
"ui_minimap_obj_deadSq2OnMap.png",
"ui_minimap_obj_dead_ally.png",
"ui_minimap_obj_dead_enemy.png",
"ui_minimap_obj_dead_self.png",
"ui_minimap_obj_dead_squader1.png",
"ui_minimap_obj_dead_squader2.png",
"ui_minimap_obj_flb1_g.png",
"ui_minimap_obj_flb1_r.png",
"ui_minimap_obj_flb2_g.png",
"ui_minimap_obj_flb2_r.png",
"ui_minimap_obj_flb3_g.png",
"ui_minimap_obj_flb3_r.png",
"ui_minimap_obj_flb4_g.png",
"ui_minimap_obj_flb4_r.png",
"ui_minimap_obj_flb5_g.png",
"ui_minimap_obj_flb5_r.png",
"ui_minimap_obj_flba_g.png",
"ui_minimap_obj_flba_r.png",
"ui_minimap_obj_flbb_g.png",
"ui_minimap_obj_flbb_r.png",
"ui_minimap_obj_flbc_g.png",
"ui_minimap_obj_flbc_r.png",
"ui_minimap_obj_flbd_g.png",
"ui_minimap_obj_flbd_r.png",
"ui_minimap_obj_flbe_g.png",
"ui_minimap_obj_flbe_r.png",
"ui_minimap_obj_flbf_g.png",
"ui_minimap_obj_flbf_r.png",
"ui_minimap_obj_killOnMap.png",
"ui_minimap_obj_r1_b.png",
"ui_minimap_obj_r1_g.png",
"ui_minimap_obj_r1_r.png",
"ui_minimap_obj_r2_b.png",
"ui_minimap_obj_r2_g.png",
"ui_minimap_obj_r2_r.png",
"ui_minimap_obj_r3_b.png",
"ui_minimap_obj_r3_g.png",
"ui_minimap_obj_r3_r.png",
"ui_minimap_obj_r4_b.png",
"ui_minimap_obj_r4_g.png",
"ui_minimap_obj_r4_r.png",
"ui_minimap_obj_rem.png",
"ui_minimap_obj_rep.png",
"vehicle_fl_rank0.png",
"vehicle_fl_rank1.png",
"vehicle_fl_rank2.png",
"vehicle_fl_rank3.png",
"vehicle_fl_rank4.png",
"vehicle_fl_rank5.png"}
    ''' <summary>
    ''' Queues a name for the next replay load, skipping empty strings and names already queued.
    ''' </summary>
    Sub AddPicToQueue(pic As String)
        ' Count here is the character count of the string, so an empty name is ignored.
        If pic.Count > 0 Then
            ' Contains uses case-sensitive string equality, so "a.png" queued twice gives one
            ' entry, while "A.png" and "a.png" give two.
            If Not CurrentReplayPicsQueue.Contains(pic) Then CurrentReplayPicsQueue.Add(pic)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the replay cache from the queue; call it after all AddPicToQueue calls for a
    ''' replay, since names queued later wait for the next call.
    ''' </summary>
    Public Sub ЗаписатьКартинкиРеплеяВКеш()
        ' Lazy first-time load of the shared set, so callers need not load it separately before
        ' the first replay.
        If PictureCasherEmpty Then ЗаписатьОбщиеКартинкиВКеш()
        ОсвободитьКартинки(CurrentReplayPicsCasher)
        ' The bitmaps were just disposed, so clearing keeps disposed objects out of the old
        ' instance before it is replaced on the next line.
        CurrentReplayPicsCasher.Clear
        ' A new loader per call; nothing from it is kept beyond the returned dictionary.
        Dim obj As New Cls_GetBitmap()
        ' Replaces the dictionary instead of filling it, so any outside code still holding the old
        ' instance sees it empty.
        CurrentReplayPicsCasher = obj.ByList(CurrentReplayPicsQueue, NotExistsPics)
        ' Emptied only after ByList returns; if ByList throws, the queue survives for a retry, but
        ' the old replay bitmaps are already disposed.
        CurrentReplayPicsQueue.Clear
    End Sub

    ''' <summary>
    ''' Loads every name in ОбщиеКартинки into a new PictureCasher. It does not dispose the previous
    ''' one, so callers that reload must free it first, as ОчиститьКешОбщихКартинок does.
    ''' </summary>
    Public Sub ЗаписатьОбщиеКартинкиВКеш()
        Dim obj As New Cls_GetBitmap()
        ' Whatever ByList returns replaces the shared dictionary outright.
        PictureCasher = obj.ByList(ОбщиеКартинки, NotExistsPics)
        ' Set after the load, so a load that throws leaves the flag True and the next replay load
        ' tries again.
        PictureCasherEmpty = False
    End Sub

    ''' <summary>
    ''' Disposes and reloads the shared set; the flag is True only between the clear and the reload.
    ''' </summary>
    Public Sub ОчиститьКешОбщихКартинок()
        ОсвободитьКартинки(PictureCasher)
        ' Removes the disposed bitmaps so nothing can read them while the reload runs.
        PictureCasher.Clear()
        PictureCasherEmpty = True
        ЗаписатьОбщиеКартинкиВКеш()
    End Sub

    ''' <summary>
    ''' Disposes every bitmap in the given dictionary but leaves the entries in place; each caller
    ''' must clear the dictionary or drop it afterwards.
    ''' </summary>
    Private Sub ОсвободитьКартинки(cache As Dictionary(Of String, Bitmap))
        For Each bmp In cache.Values
            ' The null-conditional call skips entries whose value is Nothing instead of throwing.
            bmp?.Dispose()
        Next
    End Sub
End Module
