/*
 * Holds a set of integer switches, each kept in a private field and exposed to callers through a
 * getter with no setter. Each field starts at an initializer value, so callers see those values
 * until ReadDrsIni replaces them. ReadDrsIni overwrites every field in one pass by calling
 * DRSGetProfileInt with GlobalSettingsBase.drsini, GlobalSettingsBase.madoguchi and a key string.
 * To add a setting, add a field, a getter and a matching line in ReadDrsIni.
 */
namespace SBLBase
{
    public class GlobalSettings202406 : GlobalSettingsBase
    {
        /// <summary>
        /// The private fields are written only by their initializers and by ReadDrsIni, so no
        /// caller can change a value after it is read.
        /// </summary>
        private int SBL_JIDOU_HATSUNETSUVal = 0;
        public int SBL_JIDOU_HATSUNETSU { get { return SBL_JIDOU_HATSUNETSUVal; } }

        private int SBL_JIDOU_KOUKINVal = 0;
        public int SBL_JIDOU_KOUKIN { get { return SBL_JIDOU_KOUKINVal; } }

        private int SBL_JIDOU_IRYO_DXVal = 0;
        public int SBL_JIDOU_IRYO_DX { get { return SBL_JIDOU_IRYO_DXVal; } }

        private int SBL_JIDOU_IRYO_DX_ZAITAKUVal = 0;
        public int SBL_JIDOU_IRYO_DX_ZAITAKU { get { return SBL_JIDOU_IRYO_DX_ZAITAKUVal; } }

        private int SBL_JIDOU_IRYO_DX_SEISHINVal = 0;
        public int SBL_JIDOU_IRYO_DX_SEISHIN { get { return SBL_JIDOU_IRYO_DX_SEISHINVal; } }

        // 自動看護エンカク算定
        private int SBL_JIDOU_KANGO_ENKAKUVal = 0;
        public int SBL_JIDOU_KANGO_ENKAKU { get { return SBL_JIDOU_KANGO_ENKAKUVal; } }

        private int SBL_KOUSEISHIN_SEISHI_USE_REIGAIVal = 0;
        public int SBL_KOUSEISHIN_SEISHI_USE_REIGAI { get { return SBL_KOUSEISHIN_SEISHI_USE_REIGAIVal; } }

        private int NOMSG_SEIKATSUSHUKANVal = 0;
        public int NOMSG_SEIKATSUSHUKAN { get { return NOMSG_SEIKATSUSHUKANVal; } }

        private int SBL_JIDOU_GAIRAI_BASEUPVal = 0;
        public int SBL_JIDOU_GAIRAI_BASEUP { get { return SBL_JIDOU_GAIRAI_BASEUPVal; } }

        /// <summary>
        /// SBL_SHOW_SENTEI_TOTAL, SBL_SHOW_SENTEI_DIALOG and SBL_SHOW_SENTEI_WARNING start at 1
        /// rather than 0, so they read as 1 before ReadDrsIni runs. SBL_SENTEI_ENABLE_CHUSHA starts
        /// at 0 like the settings above it.
        /// </summary>
        private int SBL_SHOW_SENTEI_TOTALVal = 1;
        public int SBL_SHOW_SENTEI_TOTAL { get { return SBL_SHOW_SENTEI_TOTALVal; } }
        private int SBL_SHOW_SENTEI_DIALOGVal = 1;
        public int SBL_SHOW_SENTEI_DIALOG { get { return SBL_SHOW_SENTEI_DIALOGVal; } }
        private int SBL_SENTEI_ENABLE_CHUSHAVal = 0;
        public int SBL_SENTEI_ENABLE_CHUSHA { get { return SBL_SENTEI_ENABLE_CHUSHAVal; } }
        private int SBL_SHOW_SENTEI_WARNINGVal = 1;
        public int SBL_SHOW_SENTEI_WARNING { get { return SBL_SHOW_SENTEI_WARNINGVal; } }

        /// <summary>
        /// Overrides the base hook and reloads all thirteen settings on each call, overwriting
        /// values from any earlier call. Each key string equals its property name, and each last
        /// argument equals that field's initializer, so changing a default means editing both
        /// places.
        /// </summary>
        public override void ReadDrsIni()
        {
            this.SBL_JIDOU_HATSUNETSUVal = DRSGetProfileInt(GlobalSettingsBase.drsini, GlobalSettingsBase.madoguchi, "SBL_JIDOU_HATSUNETSU", 0);
            this.SBL_JIDOU_KOUKINVal = DRSGetProfileInt(GlobalSettingsBase.drsini, GlobalSettingsBase.madoguchi, "SBL_JIDOU_KOUKIN", 0);
            this.SBL_JIDOU_IRYO_DXVal = DRSGetProfileInt(GlobalSettingsBase.drsini, GlobalSettingsBase.madoguchi, "SBL_JIDOU_IRYO_DX", 0);
            this.SBL_JIDOU_IRYO_DX_ZAITAKUVal = DRSGetProfileInt(GlobalSettingsBase.drsini, GlobalSettingsBase.madoguchi, "SBL_JIDOU_IRYO_DX_ZAITAKU", 0);
            this.SBL_JIDOU_IRYO_DX_SEISHINVal = DRSGetProfileInt(GlobalSettingsBase.drsini, GlobalSettingsBase.madoguchi, "SBL_JIDOU_IRYO_DX_SEISHIN", 0);
            this.SBL_JIDOU_KANGO_ENKAKUVal = DRSGetProfileInt(GlobalSettingsBase.drsini, GlobalSettingsBase.madoguchi, "SBL_JIDOU_KANGO_ENKAKU", 0);
            this.SBL_KOUSEISHIN_SEISHI_USE_REIGAIVal = DRSGetProfileInt(GlobalSettingsBase.drsini, GlobalSettingsBase.madoguchi, "SBL_KOUSEISHIN_SEISHI_USE_REIGAI", 0);
            this.NOMSG_SEIKATSUSHUKANVal = DRSGetProfileInt(GlobalSettingsBase.drsini, GlobalSettingsBase.madoguchi, "NOMSG_SEIKATSUSHUKAN", 0);
            this.SBL_JIDOU_GAIRAI_BASEUPVal = DRSGetProfileInt(GlobalSettingsBase.drsini, GlobalSettingsBase.madoguchi, "SBL_JIDOU_GAIRAI_BASEUP", 0);
            // These three calls pass 1 as the last argument where the others pass 0, matching
            // their field initializers.
            this.SBL_SHOW_SENTEI_TOTALVal = DRSGetProfileInt(GlobalSettingsBase.drsini, GlobalSettingsBase.madoguchi, "SBL_SHOW_SENTEI_TOTAL", 1);
            this.SBL_SHOW_SENTEI_DIALOGVal = DRSGetProfileInt(GlobalSettingsBase.drsini, GlobalSettingsBase.madoguchi, "SBL_SHOW_SENTEI_DIALOG", 1);
            this.SBL_SENTEI_ENABLE_CHUSHAVal = DRSGetProfileInt(GlobalSettingsBase.drsini, GlobalSettingsBase.madoguchi, "SBL_SENTEI_ENABLE_CHUSHA", 0);
            this.SBL_SHOW_SENTEI_WARNINGVal = DRSGetProfileInt(GlobalSettingsBase.drsini, GlobalSettingsBase.madoguchi, "SBL_SHOW_SENTEI_WARNING", 1);
        }
    }
}
