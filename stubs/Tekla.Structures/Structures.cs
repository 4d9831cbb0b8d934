// Stand-in for the CAD host's API (not the host itself): program info and settings.
namespace Tekla.Structures
{
    public static class TeklaStructuresInfo
    {
        /// <summary>The version of the host this stand-in plays.</summary>
        public static string GetCurrentProgramVersion()
        {
            return "21.0";
        }
    }
}

namespace Tekla.Structures.Datatype
{
    public static class Settings
    {
        /// <summary>Answers "language" with the stand-in's one language, English ("enu").</summary>
        public static object GetValue(string name)
        {
            return name == "language" ? "enu" : null;
        }
    }
}
