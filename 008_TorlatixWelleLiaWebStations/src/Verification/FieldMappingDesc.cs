/*
 * Pairs a title and a database column with the text field control they map to. `Block` is not set
 * by the constructor, so it stays null until a caller assigns it.
 */
using System.Windows.Controls;

namespace Torlatix.WelleLia.WebStations.Verification
{
  public class FieldMappingDesc
  {
    public FieldMappingDesc(string title, string dbColumn, TextFieldControl field)
    {
      Title = title;
      DbColumn = dbColumn;
      Field = field;
      Block = null;
    }

    public string Title { get; set; }
    public string DbColumn { get; set; }
    public TextFieldControl Field { get; set; }
    public RichTextBox Block { get; set; }
  }
}
