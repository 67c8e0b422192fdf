namespace Converter
{
    /// <summary>
    /// Converts a value to another CLR type (the form's decimal amounts to the entities' double).
    /// </summary>
    public static class Conversion
    {
        public static T Parse<T>(object value)
        {
            return (T)System.Convert.ChangeType(value, typeof(T));
        }
    }
}
