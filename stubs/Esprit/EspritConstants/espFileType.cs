// Stand-in for the host API: the kinds of files whose folders Configuration.GetFileDirectory gives.
namespace EspritConstants
{
    public enum espFileType
    {
        espFTDefaultPath = 0,
        espFileNCTools = 1,
        esprit_file_technology = 2,
        espFileCutcom = 3,
        espFileXylib = 4,
        espMachineSetup = 5,
        espToolInch = 6,
        espToolMetric = 7,
    }
}
