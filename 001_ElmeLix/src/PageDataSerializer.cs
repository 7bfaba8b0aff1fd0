using System.IO;

public sealed partial class PageDataSerializer
{
    /// <summary>
    /// Reads the file as the serializer's type; a missing file gives null.
    /// </summary>
    public object Load()
    {
        if (!File.Exists(filePath))
        {
            return null;
        }

        using (var stream = File.OpenRead(filePath))
        {
            return serializer.Deserialize(stream);
        }
    }

    public void Save(object data)
    {
        using (var stream = File.Create(filePath))
        {
            serializer.Serialize(stream, data);
        }
    }
}
