/*
 * Serializable state of one tree-view node: an id, a display name and tooltip text, flags for
 * expansion and the checkbox, and child nodes kept in BatchTypes.
 */
using System;

[Serializable]
public class TVStoredNode
{
    private int id;

    public int Id
    {
        get { return id; }
        set { id = value; }
    }
    /// <summary>
    /// New nodes start expanded unless a caller changes this.
    /// </summary>
    private bool expanded = true;

    public bool Expanded
    {
        get { return expanded; }
        set { expanded = value; }
    }
    private bool isChecked;

    /// <summary>
    /// Receives a fresh Guid every time an instance is created and has no setter.
    /// </summary>
    private Guid gid = Guid.NewGuid();

    public Guid Gid
    {
        get { return gid; }
    }

    public bool IsChecked
    {
        get { return isChecked; }
        set { isChecked = value; }
    }

    private bool isCheckBoxEnabled;

    public bool IsCheckBoxEnabled
    {
        get { return isCheckBoxEnabled; }
        set { isCheckBoxEnabled = value; }
    }

    private String name = "";

    public String Name
    {
        get { return name; }
        set { name = value; }
    }

    private String decrciption = "";

    public String Decrciption
    {
        get { return decrciption; }
        set { decrciption = value; }
    }


    /// <summary>
    /// Starts as an empty array, so a leaf node has zero children rather than null.
    /// </summary>
    private TVStoredNode[] batchTypes = new TVStoredNode[0];

    public TVStoredNode[] BatchTypes
    {
        get { return batchTypes; }
        set { batchTypes = value; }
    }
    public TVStoredNode(int _id, Boolean _isChecked, Boolean _isCheckBoxEnabled, String _name, String _decrciption)
    {
        id = _id;
        isChecked = _isChecked;
        isCheckBoxEnabled = _isCheckBoxEnabled;
        name = _name;
        decrciption = _decrciption;
    }

    public TVStoredNode()
    {
    }
}
