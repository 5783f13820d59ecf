/*
 * Models a typed file whose element size is its element type's runtime size plus an optional byte
 * offset, with position reads and seeks sent to static PABCSystem routines. A separate class holds
 * a per-thread set of types.
 */
using System;
using System.Diagnostics;
using System.Numerics;
using System.Collections.Generic;
using System.Runtime;
using System.Security.Cryptography;
using System.Collections.Concurrent;
using PABCSystem_implementation______;

using PABCExtensions;

namespace PABCSystem
{
    /// <summary>
    /// Тип подфайла типизированного файла
    /// </summary>
    public sealed class TypedFile : AbstractBinaryFile
    {
        /// <summary>
        /// Тип элементов подфайла
        /// </summary>
        public Type ElementType;

        /// <summary>
        /// Размер элементов подфайла без учета изменений смещения в конструкторе
        /// </summary>
        internal long ElementSize;
        
        /// <summary>
        /// Stored as given; the constructor does not add these values to ElementSize.
        /// </summary>
        internal int[] offsets;
        /// <summary>
        /// Смещение в байтах от начала файла
        /// </summary>
        internal int offset = 0;

        public void InitializeFields()
        {
        }

        /// <summary>
        /// A nonzero offs is added to ElementSize and recorded in offset, e.g. a 4-byte element
        /// with offs 2 gives ElementSize 6 and offset 2.
        /// </summary>
        [System.Diagnostics.DebuggerHidden]
        [System.Diagnostics.DebuggerStepThrough]
        public TypedFile(System.Type ElementType, int offs, params int [] offsets)
            : base()
        {
            InitializeFields();
            this.ElementType = ElementType;
            this.ElementSize = PABCSystem.RunTimeSizeOf(ElementType);
            this.offsets = offsets;
            if (offs != 0)
            {
                this.ElementSize += offs;
                this.offset = offs;
            }
        }

        internal long GetFilePos()
        {
            return PABCSystem.FilePos(this);
        }
        /// <summary>
        /// Reading goes through PABCSystem.FilePos and writing calls Seek, the same routines as the
        /// static file functions.
        /// </summary>
        public long Position
        {
            get
            {
                return GetFilePos();
            }
            set
            {
                Seek(value);
            }
        }

        public void Seek(long n)
        {
            PABCSystem.Seek(this, n);	
        }

        [System.Diagnostics.DebuggerHidden]
        [System.Diagnostics.DebuggerStepThrough]
        public TypedFile(System.Type ElementType)
            : base()
        {
            InitializeFields();
            this.ElementType = ElementType;
            this.ElementSize = PABCSystem.RunTimeSizeOf(ElementType);
        }

        [System.Diagnostics.DebuggerHidden]
        [System.Diagnostics.DebuggerStepThrough]
        protected internal TypedFile()
			: base()
        {
            InitializeFields();
		}
        /// <summary>
        /// Produces "file of " followed by the element type.
        /// </summary>
        public override string ToString()
        {
            string res = "";
            res = PABCSystem.Format("file of {0}",ElementType);
            return res;
        }



    }
}


namespace PABCSystem_implementation______
{
	public class NotPinnableWrapper
	{
		/// <summary>
		/// ThreadStatic gives each thread its own set, and each thread sees null until it assigns
		/// one.
		/// </summary>
		[ThreadStatic]
		internal static HashSet<Type> notPinnableTypes;

		public void InitializeFields()
		{
		}

		public NotPinnableWrapper()
		{
			InitializeFields();
		}
	}
}
