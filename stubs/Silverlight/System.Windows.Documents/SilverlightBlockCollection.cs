// Compile-level stand-in: Silverlight's RichTextBox.Blocks is an indexed list of blocks; WPF's document holds a
// BlockCollection without an indexer. This list works on the WPF document's blocks.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Documents;

namespace System.Windows.Documents
{
    public sealed class SilverlightBlockCollection : IList<Block>
    {
        private readonly BlockCollection _blocks;

        public SilverlightBlockCollection(BlockCollection blocks)
        {
            _blocks = blocks;
        }

        public Block this[int index]
        {
            get { return _blocks.ElementAt(index); }
            set
            {
                // WPF's BlockCollection has no indexed set, so the new block goes in before the
                // old one, which is then removed.
                Block old = _blocks.ElementAt(index);
                _blocks.InsertBefore(old, value);
                _blocks.Remove(old);
            }
        }

        public int Count
        {
            get { return _blocks.Count; }
        }

        public bool IsReadOnly
        {
            get { return false; }
        }

        public void Add(Block item)
        {
            _blocks.Add(item);
        }

        public void Clear()
        {
            _blocks.Clear();
        }

        public bool Contains(Block item)
        {
            return _blocks.Contains(item);
        }

        public void CopyTo(Block[] array, int arrayIndex)
        {
            _blocks.CopyTo(array, arrayIndex);
        }

        public int IndexOf(Block item)
        {
            int index = 0;
            foreach (Block block in _blocks)
            {
                if (ReferenceEquals(block, item))
                    return index;
                index++;
            }
            return -1;
        }

        public void Insert(int index, Block item)
        {
            // InsertBefore needs an existing block, so index Count appends; a larger index throws
            // from ElementAt.
            if (index == _blocks.Count)
                _blocks.Add(item);
            else
                _blocks.InsertBefore(_blocks.ElementAt(index), item);
        }

        public bool Remove(Block item)
        {
            return _blocks.Remove(item);
        }

        public void RemoveAt(int index)
        {
            _blocks.Remove(_blocks.ElementAt(index));
        }

        public IEnumerator<Block> GetEnumerator()
        {
            return _blocks.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }
}
