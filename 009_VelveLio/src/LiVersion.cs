/// <summary>
/// Public string constants, fixed at compile time, for catalog naming.
/// </summary>
public static class LiVersion
{
    public const string Catalog = "2020";
    public const string CatalogPlugin = "DRALAVIK_CATALOG_";
    public const string CatalogNamespace = "DRALAVIK.TeklaStructures.PlugIns.Catalog.";
}
