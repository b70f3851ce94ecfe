// Stand-in for the host API: the custom settings of a mill machine setup, ten numbers
// (CustomSetting1..10) and ten texts (CustomSettingStr1..10) that the post processor reads.
namespace Esprit
{
    public partial class MillMachineSetup
    {
        public double CustomSetting1 { get; set; }
        public double CustomSetting2 { get; set; }
        public double CustomSetting3 { get; set; }
        public double CustomSetting4 { get; set; }
        public double CustomSetting5 { get; set; }
        public double CustomSetting6 { get; set; }
        public double CustomSetting7 { get; set; }
        public double CustomSetting8 { get; set; }
        public double CustomSetting9 { get; set; }
        public double CustomSetting10 { get; set; }

        public string CustomSettingStr1 { get; set; } = "";
        public string CustomSettingStr2 { get; set; } = "";
        public string CustomSettingStr3 { get; set; } = "";
        public string CustomSettingStr4 { get; set; } = "";
        public string CustomSettingStr5 { get; set; } = "";
        public string CustomSettingStr6 { get; set; } = "";
        public string CustomSettingStr7 { get; set; } = "";
        public string CustomSettingStr8 { get; set; } = "";
        public string CustomSettingStr9 { get; set; } = "";
        public string CustomSettingStr10 { get; set; } = "";
    }
}
