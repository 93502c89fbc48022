using System;
using System.Windows.Forms;
using System.ComponentModel;
using System.Drawing.Design;

/// <summary>
/// The converter lets the grid show this type as an expandable node and accept a string for it.
/// </summary>
[TypeConverter(typeof(ArchiveDBPathConverter))]
public class ArchiveDBPath
{
    string _name;
    string _fullPath;

    public string Name
    {
        get
        {
            return _name;
        }
        set
        {
            _name = value;
        }
    }

    [Description("Sets or returns archive index database path.")]
    [Editor(typeof(System.Windows.Forms.Design.FolderNameEditor), typeof(UITypeEditor))]
    [Category("Databases")]
    public string Path
    {
        get
        {
            return _fullPath;
        }
        set
        {
            // Setting Path also sets Name to the last segment; setting Name alone leaves Path as
            // it is.
            _fullPath = value;
            _name = System.IO.Path.GetFileName(value);
        }
    }
    
}

//TypeConverter class used to convert between ArchiveIndex and other Data types.
public class ArchiveDBPathConverter : ExpandableObjectConverter
{
    //Determines whether this converter can convert an object of the specified type to the type of this converter
    public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
    {

        if (sourceType == typeof(string))
        {
            return true;
        }
        return base.CanConvertFrom(context, sourceType);
    }

    //Determines whether this converter can convert the object to the specified type.
    public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
    {
        if (destinationType == typeof(ArchiveDBPath))
        {
            return true;
        }

        return base.CanConvertTo(context, destinationType);
    }

    //Converts the given object to the specified type, using the specified context and culture information.
    public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType)
    {
        // Returns null for every target type, including string.
        return null;
    }

//Converts the given value object to the specified type, using the specified context and culture information.
public override object ConvertFrom(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value)
{
    // The string becomes the Path of a new object; Name is taken from its last segment.
    if (value is string)
    {
        try
        {
            string     s   = (string)value;
            ArchiveDBPath arch = new ArchiveDBPath();
            arch.Path = s;
            return arch;
        }
        catch
        {
            throw new ArgumentException(String.Format(Global.StringUtilities.GetStringResource("ToolBoxPropSpellingOptionsArgEx"), value));
        }
    }

    
    
    // Non-string input returns null rather than calling the base converter.
    return null;
}

}
