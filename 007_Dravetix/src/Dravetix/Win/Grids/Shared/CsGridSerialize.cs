/*
 * Saves a grid band's column layout to an XML file and reads it back. GridColumnSerialize turns
 * each column of the band into an ItemPropColumn holding its key, width and hidden flag, then
 * writes the list with XmlSerializer. GridColumnDeSerialize reads such a file back into a list of
 * ItemPropColumn in the saved order. Both methods catch every exception and show it in a message
 * box instead of passing it on.
 */
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using System.Xml;
using System.Xml.Serialization;
using Gravity.WIN.Common.FilesFolders;
using Infragistics.Shared;
using Infragistics.Win.UltraWinGrid;
using Microsoft.VisualBasic;

namespace Gravity.Win.Grids.Shared
{
/// <summary>
/// XmlSerializer reads and writes the public read/write properties, so ColumnName, ColumnWidth and
/// ColumnHidden are exactly what ends up in the file.
/// </summary>
[Serializable()]
public class ItemPropColumn
{
    private string m_ColumnName;
    private int m_ColumnWidth;
    private bool m_ColumnHidden;
    #region "Constructor"
    public  ItemPropColumn()
    {
        // Required by the serializer
    }
    public ItemPropColumn(string ColumnName, int ColumnWidth, bool ColumnHidden)
    {
        this.m_ColumnName = ColumnName;
        this.m_ColumnWidth = ColumnWidth;
        this.m_ColumnHidden = ColumnHidden;
    }
    #endregion

    #region "Properties"
    public string ColumnName
    {
        get
        {
            return m_ColumnName;
        }
        set
        {
            m_ColumnName = value;
        }
    }
    public int ColumnWidth
    {
        get
        {
            return m_ColumnWidth;
        }
        set
        {
            m_ColumnWidth = value;
        }
    }
    public bool ColumnHidden
    {
        get
        {
            return m_ColumnHidden;
        }
        set
        {
            m_ColumnHidden = value;
        }
    }
    #endregion
}

public class CsGridSerialize
{

    #region "Methods"

    /// <summary>
    /// Returns the serializer it built, not the column list, and returns it even after a caught
    /// error. When CreateFolder returns false, nothing is written and no message is shown.
    /// </summary>
    public static XmlSerializer GridColumnSerialize(UltraGridBand Band, string FilePath)
    {
        List<ItemPropColumn> ListOfPropColumn = new List<ItemPropColumn>();

        XmlSerializer ColumnSerializer = new XmlSerializer(typeof(List<ItemPropColumn>) );

        try
        {
            // Get Columns Properties
            foreach (UltraGridColumn Col in Band.Columns)
            {
                ItemPropColumn PropCol = new ItemPropColumn();
                PropCol.ColumnName = Col.Key;
                PropCol.ColumnWidth = Col.Width;
                PropCol.ColumnHidden = Col.Hidden;
                ListOfPropColumn.Add(PropCol);
            }

            // Create Folder
            if (FileFolderWinUtils.CreateFolder(Path.GetDirectoryName(FilePath)))
            {
                // The StreamWriter(path) constructor creates the file or replaces an existing one,
                // so each save overwrites the previous layout.
                StreamWriter ColumnTextWriter = new StreamWriter(FilePath);

                // Serialize Column
                ColumnSerializer.Serialize(ColumnTextWriter, ListOfPropColumn);

                ColumnTextWriter.Close();
            }
        }
        catch (Exception ex)
        {
            MessageBox.Show(string.Format("Erreur :\r\n{0}", ex.Message), "GridColumnSerialize", MessageBoxButtons.OK, MessageBoxIcon.Error);
        }
        return ColumnSerializer;
    }

    /// <summary>
    /// Returns null when the file does not exist or reading fails. For example, a file saved from a
    /// band with column A (width 100, shown) and column B (hidden) gives two items, A then B.
    /// </summary>
    public static List<ItemPropColumn> GridColumnDeSerialize(string FilePath)
    {
        List<ItemPropColumn> ListOfPropColumn = null;

        try
        {
            if (File.Exists(FilePath))
            {
                // Deserialize column object attributes (properties).
                FileStream ColumnReader = new FileStream(FilePath, FileMode.Open);

                XmlSerializer ColumnSerializer = new XmlSerializer(typeof(List<ItemPropColumn>) );

                // With DTD processing prohibited and no resolver, the reader rejects a DTD in the
                // file and does not load external resources.
                XmlReaderSettings ReaderSettings = new XmlReaderSettings { DtdProcessing = DtdProcessing.Prohibit, XmlResolver = null };

                // No read back all of the columns attributes (and its associated properties)
                ListOfPropColumn = (List<ItemPropColumn>)ColumnSerializer.Deserialize(XmlReader.Create(ColumnReader, ReaderSettings));

                ColumnReader.Close();
            }
        }
        catch (Exception ex)
        {
            MessageBox.Show(string.Format("Erreur :\r\n{0}", ex.Message), "GridColumnDeSerialize", MessageBoxButtons.OK, MessageBoxIcon.Error);
        }
        return ListOfPropColumn;
    }
#endregion
}
}
