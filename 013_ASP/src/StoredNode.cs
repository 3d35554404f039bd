using System;
using System.Collections.Generic;

/// <summary>
/// Serializable tree node kept between requests. Gid is generated anew for each instance and has no
/// setter.
/// </summary>
[Serializable]
public class StoredNode
{
    private int id;
    private int type;

    /// <summary>
    /// Уникальный идентификатор в массиве.
    /// </summary>
    public int Id
    {
        get { return id; }
        set { id = value; }
    }
    /// <summary>
    /// Тип ноды в дереве, определяет необходимость вывода checkbox-а и дополнительную информацию вархива.
    /// 1 - Каталог
    /// 2 - Клиент
    /// 3 - Пакет
    /// </summary>
    public int Type
    {
        get { return type; }
        set { type = value; }
    }
    /// <summary>
    /// A new Guid is made on every construction, so a copy rebuilt by a serializer that only writes
    /// settable properties gets a different Gid.
    /// </summary>
    private Guid gid = Guid.NewGuid();

    public Guid Gid
    {
        get { return gid; }
    }
    private String name = "";

    /// <summary>
    /// Название ноды отображаемое в дереве.
    /// </summary>
    public String Name
    {
        get { return name; }
        set { name = value; }
    }
    private String decrciption = "";

    /// <summary>
    /// Описание ноды отображаемое в подсказке.
    /// </summary>
    public String Decrciption
    {
        get { return decrciption; }
        set { decrciption = value; }
    }

    /// <summary>
    /// Never null by default, so new nodes can take children at once. The setter can still assign
    /// null.
    /// </summary>
    private List<StoredNode> childNodes = new List<StoredNode>();

    public List<StoredNode> ChildNodes
    {
        get { return childNodes; }
        set { childNodes = value; }
    }

    public StoredNode()
    {
    }

    public StoredNode(int _id, int _type, String _name, String _decrciption)
    {
        id = _id;
        type = _type;
        name = _name;
        decrciption = _decrciption;
    }
}
