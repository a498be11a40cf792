/*
 * Deep-copies an object by writing it to memory with DataContractSerializer for the static type T
 * and reading it back.
 */
using System.IO;
using System.Runtime.Serialization;

namespace Lanveren.BusinessObject.Utilities.Utility
{
    public static class ExtensionMethods
    {

        public static T DeepClone<T>(this T a)
        {

            using (MemoryStream stream = new MemoryStream())
            {
                DataContractSerializer serializer = new DataContractSerializer(typeof(T));
                serializer.WriteObject(stream, a);
                // The stream must be rewound after writing, or ReadObject would start at the end
                // and find no data.
                stream.Position = 0;
                return (T)serializer.ReadObject(stream);
            }

        }
    }
}
