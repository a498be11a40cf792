/// <summary>
/// Computes a 32-bit FNV-1a hash over a string's chars, wrapping on overflow; null yields 0.
/// </summary>
internal sealed class StringHasher
{
    internal static uint ComputeStringHash(string s)
    {
        uint hash = 0;
        if ((s != null))
        {
            hash = 2166136261;
            for (int i = 0; (i < s.Length); i = (i + 1))
            {
                hash = ((s[i] ^ hash) * 16777619);
            }
        }

        return hash;
    }
}
