''' <summary>
''' The strings of Resource1.resx: the bill form's messages and the column names of its goods,
''' small-parcel and receiver tables, which Barnameh_form.Loaded builds from them.
''' </summary>
Friend Module Resource1
    Private _resourceManager As Global.System.Resources.ResourceManager

    Friend ReadOnly Property ResourceManager As Global.System.Resources.ResourceManager
        Get
            If _resourceManager Is Nothing Then _resourceManager = New Global.System.Resources.ResourceManager("QuateZa.Resource1", GetType(Resource1).Assembly)
            Return _resourceManager
        End Get
    End Property

    Friend ReadOnly Property mode_Import As String
        Get
            Return ResourceManager.GetString("mode_Import")
        End Get
    End Property

    Friend ReadOnly Property MB_moadelat_Emkan_Pazir As String
        Get
            Return ResourceManager.GetString("MB_moadelat_Emkan_Pazir")
        End Get
    End Property

    Friend ReadOnly Property ebtal As String
        Get
            Return ResourceManager.GetString("ebtal")
        End Get
    End Property

    Friend ReadOnly Property ID As String
        Get
            Return ResourceManager.GetString("ID")
        End Get
    End Property

    Friend ReadOnly Property Col_tarikhshart As String
        Get
            Return ResourceManager.GetString("Col_tarikhshart")
        End Get
    End Property

    Friend ReadOnly Property Col_Pishfarz As String
        Get
            Return ResourceManager.GetString("Col_Pishfarz")
        End Get
    End Property

    Friend ReadOnly Property Col_Client As String
        Get
            Return ResourceManager.GetString("Col_Client")
        End Get
    End Property

    Friend ReadOnly Property Col_faktor_Client As String
        Get
            Return ResourceManager.GetString("Col_faktor_Client")
        End Get
    End Property

    Friend ReadOnly Property col_elam_faktor_meghdar As String
        Get
            Return ResourceManager.GetString("col_elam_faktor_meghdar")
        End Get
    End Property

    Friend ReadOnly Property col_elam_faktor_date As String
        Get
            Return ResourceManager.GetString("col_elam_faktor_date")
        End Get
    End Property

    Friend ReadOnly Property col_state As String
        Get
            Return ResourceManager.GetString("col_state")
        End Get
    End Property

    Friend ReadOnly Property col_zaman_estekhdam As String
        Get
            Return ResourceManager.GetString("col_zaman_estekhdam")
        End Get
    End Property

    Friend ReadOnly Property col_Elamiyeh_Perakandan_kol As String
        Get
            Return ResourceManager.GetString("col_Elamiyeh_Perakandan_kol")
        End Get
    End Property

    Friend ReadOnly Property col_Elamiyeh_Perakandan_mahane As String
        Get
            Return ResourceManager.GetString("col_Elamiyeh_Perakandan_mahane")
        End Get
    End Property

    Friend ReadOnly Property col_tahvildahande As String
        Get
            Return ResourceManager.GetString("col_tahvildahande")
        End Get
    End Property

    Friend ReadOnly Property col_teadad_setad_pishnahadi As String
        Get
            Return ResourceManager.GetString("col_teadad_setad_pishnahadi")
        End Get
    End Property

    Friend ReadOnly Property col_teadad_setad_masire_tahvil_masire_pishnahadi As String
        Get
            Return ResourceManager.GetString("col_teadad_setad_masire_tahvil_masire_pishnahadi")
        End Get
    End Property

    Friend ReadOnly Property col_tarikh_tahvil As String
        Get
            Return ResourceManager.GetString("col_tarikh_tahvil")
        End Get
    End Property

    Friend ReadOnly Property col_tahvil_tajmii As String
        Get
            Return ResourceManager.GetString("col_tahvil_tajmii")
        End Get
    End Property

    Friend ReadOnly Property col_simcardservicetype As String
        Get
            Return ResourceManager.GetString("col_simcardservicetype")
        End Get
    End Property

    Friend ReadOnly Property col_simcardservicetypename As String
        Get
            Return ResourceManager.GetString("col_simcardservicetypename")
        End Get
    End Property

    Friend ReadOnly Property col_simcardservicetel_service As String
        Get
            Return ResourceManager.GetString("col_simcardservicetel_service")
        End Get
    End Property

    Friend ReadOnly Property col_tarikhsodoor As String
        Get
            Return ResourceManager.GetString("col_tarikhsodoor")
        End Get
    End Property

    Friend ReadOnly Property col_saatsodoor As String
        Get
            Return ResourceManager.GetString("col_saatsodoor")
        End Get
    End Property

    Friend ReadOnly Property col_shakhstahvilgirande As String
        Get
            Return ResourceManager.GetString("col_shakhstahvilgirande")
        End Get
    End Property

    Friend ReadOnly Property col_tarikhshakhstahvilgirande As String
        Get
            Return ResourceManager.GetString("col_tarikhshakhstahvilgirande")
        End Get
    End Property

    Friend ReadOnly Property col_shakhscodemeli As String
        Get
            Return ResourceManager.GetString("col_shakhscodemeli")
        End Get
    End Property

    Friend ReadOnly Property col_bimenameh As String
        Get
            Return ResourceManager.GetString("col_bimenameh")
        End Get
    End Property

    Friend ReadOnly Property col_tarikhbimenameh As String
        Get
            Return ResourceManager.GetString("col_tarikhbimenameh")
        End Get
    End Property

    Friend ReadOnly Property col_meghdarbimenameh As String
        Get
            Return ResourceManager.GetString("col_meghdarbimenameh")
        End Get
    End Property

    Friend ReadOnly Property col_tozihat As String
        Get
            Return ResourceManager.GetString("col_tozihat")
        End Get
    End Property

    Friend ReadOnly Property col_tavaldodshakhshaghighipardakhtkonande As String
        Get
            Return ResourceManager.GetString("col_tavaldodshakhshaghighipardakhtkonande")
        End Get
    End Property

    Friend ReadOnly Property col_shomarehsabtshakhshaghighipardakhtkonande As String
        Get
            Return ResourceManager.GetString("col_shomarehsabtshakhshaghighipardakhtkonande")
        End Get
    End Property

    Friend ReadOnly Property col_nationalcodetavaldodshakhshaghighipardakhtkonande As String
        Get
            Return ResourceManager.GetString("col_nationalcodetavaldodshakhshaghighipardakhtkonande")
        End Get
    End Property

    Friend ReadOnly Property col_tarikhtavaldodshakhshaghighipardakhtkonande As String
        Get
            Return ResourceManager.GetString("col_tarikhtavaldodshakhshaghighipardakhtkonande")
        End Get
    End Property

    Friend ReadOnly Property col_tavalodmodiramelsherkatpardakhtkonande As String
        Get
            Return ResourceManager.GetString("col_tavalodmodiramelsherkatpardakhtkonande")
        End Get
    End Property

    Friend ReadOnly Property col_shomarehsabtmodiramelsherkatpardakhtkonande As String
        Get
            Return ResourceManager.GetString("col_shomarehsabtmodiramelsherkatpardakhtkonande")
        End Get
    End Property

    Friend ReadOnly Property col_nationalcodetavalodmodiramelsherkatpardakhtkonande As String
        Get
            Return ResourceManager.GetString("col_nationalcodetavalodmodiramelsherkatpardakhtkonande")
        End Get
    End Property

    Friend ReadOnly Property col_tarikhtavalodmodiramelsherkatpardakhtkonande As String
        Get
            Return ResourceManager.GetString("col_tarikhtavalodmodiramelsherkatpardakhtkonande")
        End Get
    End Property

    Friend ReadOnly Property col_modatbimeh As String
        Get
            Return ResourceManager.GetString("col_modatbimeh")
        End Get
    End Property

    Friend ReadOnly Property col_z_jarime_takhir_tahvil As String
        Get
            Return ResourceManager.GetString("col_z_jarime_takhir_tahvil")
        End Get
    End Property

    Friend ReadOnly Property col_meghdar_jarime_takhir_tahvil_kol As String
        Get
            Return ResourceManager.GetString("col_meghdar_jarime_takhir_tahvil_kol")
        End Get
    End Property

    Friend ReadOnly Property col_meghdar_jarime_takhir_tahvil_mahane_kol As String
        Get
            Return ResourceManager.GetString("col_meghdar_jarime_takhir_tahvil_mahane_kol")
        End Get
    End Property

    Friend ReadOnly Property col_hade_aghal_tedad_bala As String
        Get
            Return ResourceManager.GetString("col_hade_aghal_tedad_bala")
        End Get
    End Property

    Friend ReadOnly Property col_jarime_eshtebah_bala As String
        Get
            Return ResourceManager.GetString("col_jarime_eshtebah_bala")
        End Get
    End Property

    Friend ReadOnly Property col_modat_preparation_barategery_bala As String
        Get
            Return ResourceManager.GetString("col_modat_preparation_barategery_bala")
        End Get
    End Property

    Friend ReadOnly Property col_asar_rogard_bar_sharayet_bala As String
        Get
            Return ResourceManager.GetString("col_asar_rogard_bar_sharayet_bala")
        End Get
    End Property

    Friend ReadOnly Property col_no_bime_bala As String
        Get
            Return ResourceManager.GetString("col_no_bime_bala")
        End Get
    End Property

    Friend ReadOnly Property col_meghdar_jarime_shekast_code_fada As String
        Get
            Return ResourceManager.GetString("col_meghdar_jarime_shekast_code_fada")
        End Get
    End Property

    Friend ReadOnly Property col_jarime_az_mabaghe_shekafe_shodeh As String
        Get
            Return ResourceManager.GetString("col_jarime_az_mabaghe_shekafe_shodeh")
        End Get
    End Property

    Friend ReadOnly Property col_sheghl As String
        Get
            Return ResourceManager.GetString("col_sheghl")
        End Get
    End Property

    Friend ReadOnly Property col_nekat_mehm_nesbat_be_co As String
        Get
            Return ResourceManager.GetString("col_nekat_mehm_nesbat_be_co")
        End Get
    End Property

    Friend ReadOnly Property col_elam_faktor_meghdar_service As String
        Get
            Return ResourceManager.GetString("col_elam_faktor_meghdar_service")
        End Get
    End Property

    Friend ReadOnly Property col_tahvil_nasb As String
        Get
            Return ResourceManager.GetString("col_tahvil_nasb")
        End Get
    End Property

    Friend ReadOnly Property col_saatSafarStart As String
        Get
            Return ResourceManager.GetString("col_saatSafarStart")
        End Get
    End Property

    Friend ReadOnly Property col_saatSafarEnd As String
        Get
            Return ResourceManager.GetString("col_saatSafarEnd")
        End Get
    End Property

    Friend ReadOnly Property col_tarikhSafarStart As String
        Get
            Return ResourceManager.GetString("col_tarikhSafarStart")
        End Get
    End Property

    Friend ReadOnly Property col_tarikhSafarEnd As String
        Get
            Return ResourceManager.GetString("col_tarikhSafarEnd")
        End Get
    End Property

    Friend ReadOnly Property col_tedad_nafarat As String
        Get
            Return ResourceManager.GetString("col_tedad_nafarat")
        End Get
    End Property

    Friend ReadOnly Property col_Zarib_karshenasi As String
        Get
            Return ResourceManager.GetString("col_Zarib_karshenasi")
        End Get
    End Property

    Friend ReadOnly Property col_saatTakhirAmadan As String
        Get
            Return ResourceManager.GetString("col_saatTakhirAmadan")
        End Get
    End Property

    Friend ReadOnly Property col_onvan_nahayi_service As String
        Get
            Return ResourceManager.GetString("col_onvan_nahayi_service")
        End Get
    End Property

    Friend ReadOnly Property col_darsad_komision_kargozar As String
        Get
            Return ResourceManager.GetString("col_darsad_komision_kargozar")
        End Get
    End Property

    Friend ReadOnly Property col_haghe_komision_karshenas As String
        Get
            Return ResourceManager.GetString("col_haghe_komision_karshenas")
        End Get
    End Property

    Friend ReadOnly Property col_darsad_haghe_komision_sherkat As String
        Get
            Return ResourceManager.GetString("col_darsad_haghe_komision_sherkat")
        End Get
    End Property

    Friend ReadOnly Property col_tahvil_keshandenh As String
        Get
            Return ResourceManager.GetString("col_tahvil_keshandenh")
        End Get
    End Property

    Friend ReadOnly Property col_aks_arz_shode_sanad As String
        Get
            Return ResourceManager.GetString("col_aks_arz_shode_sanad")
        End Get
    End Property

    Friend ReadOnly Property col_tarikh_aghd_ghord As String
        Get
            Return ResourceManager.GetString("col_tarikh_aghd_ghord")
        End Get
    End Property

    Friend ReadOnly Property col_shomareh_ghord As String
        Get
            Return ResourceManager.GetString("col_shomareh_ghord")
        End Get
    End Property

    Friend ReadOnly Property col_tozihat_zirbana_peimankar As String
        Get
            Return ResourceManager.GetString("col_tozihat_zirbana_peimankar")
        End Get
    End Property

    Friend ReadOnly Property shoroyi As String
        Get
            Return ResourceManager.GetString("shoroyi")
        End Get
    End Property

    Friend ReadOnly Property paytakht As String
        Get
            Return ResourceManager.GetString("paytakht")
        End Get
    End Property

    Friend ReadOnly Property komision_az_meghdar_takhsis_bishtar_shod As String
        Get
            Return ResourceManager.GetString("komision_az_meghdar_takhsis_bishtar_shod")
        End Get
    End Property
End Module
