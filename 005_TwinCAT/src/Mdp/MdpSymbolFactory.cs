/*
 * Creates symbol instances for MDP data by type category. Each entry or struct field becomes an
 * MdpSymbol, MdpStructInstance, MdpArrayInstance, MdpStringInstance or virtual struct. Entries are
 * cast to MdpSymbolInfo, whose dotted path supplies the instance name and path. Array elements get
 * a path built from the parent's path plus their indices. String elements of table arrays with no
 * known size are widened to a fixed maximum. Pointers, references, aliases and unions throw
 * NotSupportedException.
 */
using System;
using TwinCAT.TypeSystem;
using TwinCAT.Ads;

namespace TwinCAT.Mdp
{
    public class MdpSymbolFactory : SymbolFactoryBase
    {
        internal const int VISIBLE_STRING_SIZE = 256;

        public MdpSymbolFactory()
            : base(false)
        { }

        protected override ISymbol OnCreateArrayElement(int[] currentIndex, ISymbol parent, IArrayType arrayType)
        {
            // The parent passed for array elements must be an IArrayInstance so that the element
            // type can be read.
            var aParent = (IArrayInstance)parent;
            string indexList = ArrayIndexConverter.IndicesToString(currentIndex);
            // The index text is appended straight to the parent's instance path, and the element
            // type is passed by name only.
            var entry = new MdpSymbolInfo(parent.InstancePath + indexList, aParent.ElementType.Name);

            var instance = this.CreateInstance(entry, parent);

            // Visible strings in MDP can have a dynamic size, so the size is set to the visible string maximum
            if (instance.Size <= 0 && arrayType is MdpTableArrayType && aParent.ElementType.Category == DataTypeCategory.String)
            {
                ((MdpStringInstance)instance).SetSize(VISIBLE_STRING_SIZE);
            }

            return instance;
        }

        protected override IArrayInstance OnCreateArrayInstance(ISymbolInfo entry, IArrayType type, ISymbol parent)
        {
            // Entries must be MdpSymbolInfo. The instance name is the text after the last dot, and
            // the path drops one leading dot.
            var symbolEntry = (MdpSymbolInfo)entry;
            return new MdpArrayInstance(symbolEntry.GetInstanceName(), symbolEntry.GetInstancePath(), type, parent, services);
        }

        protected override ISymbol OnCreateFieldInstance(IField member, ISymbol parent)
        {
            string path = CombinePath(member, parent);
            ISymbol instance = null;
            // A field with no resolved data type becomes a plain MdpSymbol known only by its type
            // name.
            if (member.DataType != null)
            {
                if (member.DataType.Category == DataTypeCategory.Primitive)
                {
                    instance = new MdpSymbol(member.InstanceName, path, member.DataType, parent, services);
                }
                else if (member.DataType.Category == DataTypeCategory.Struct)
                {
                    instance = new MdpStructInstance(member.InstanceName, path, (IStructType)member.DataType, parent, services);
                }
                else if (member.DataType.Category == DataTypeCategory.Array)
                {
                    instance = new MdpArrayInstance(member.InstanceName, path, (IArrayType)member.DataType, parent, services);
                }
                else if (member.DataType.Category == DataTypeCategory.String)
                {
                    instance = new MdpStringInstance(member.InstanceName, path, (IStringType)member.DataType, parent, services);
                }
            }
            else
            {
                instance = new MdpSymbol(member.InstanceName, path, member.TypeName, parent, services);
            }
            // Categories other than primitive, struct, array and string leave the instance null,
            // and null is returned.
            return instance;
        }

        protected override IPointerInstance OnCreatePointerInstance(ISymbolInfo entry, IPointerType structType, ISymbol parent)
        {
            throw new NotSupportedException();
        }

        protected override ISymbol OnCreateString(ISymbolInfo entry, IStringType stringType, ISymbol parent)
        {
            var symbolEntry = (MdpSymbolInfo)entry;
            return new MdpStringInstance(symbolEntry.GetInstanceName(), symbolEntry.GetInstancePath(), stringType, parent, services);
        }

        protected override ISymbol OnCreatePrimitive(ISymbolInfo entry, IDataType dataType, ISymbol parent)
        {
            var symbolEntry = (MdpSymbolInfo)entry;

            return new MdpSymbol(symbolEntry.GetInstanceName(), symbolEntry.GetInstancePath(), dataType, parent, services);
        }

        protected override ISymbol OnCreateReference(IPointerType type, ISymbol parent)
        {
            throw new NotSupportedException();
        }

        protected override IReferenceInstance OnCreateReferenceInstance(ISymbolInfo entry, IReferenceType referenceType, ISymbol parent)
        {
            throw new NotSupportedException();
        }

        protected override IAliasInstance OnCreateAlias(ISymbolInfo entry, IAliasType aliasType, ISymbol parent)
        {
            throw new NotSupportedException();
        }

        protected override IStructInstance OnCreateStruct(ISymbolInfo entry, IStructType structType, ISymbol parent)
        {
            var symbolEntry = (MdpSymbolInfo)entry;
            return new MdpStructInstance(symbolEntry.GetInstanceName(), symbolEntry.GetInstancePath(), structType, parent, services);
        }

        protected override IUnionInstance OnCreateUnion(ISymbolInfo entry, IUnionType structType, ISymbol parent)
        {
            throw new NotSupportedException();
        }

        /// <summary>
        /// Virtual structs are created from a name and a path alone, with no entry or type.
        /// </summary>
        protected override ISymbol OnCreateVirtualStruct(string instanceName, string instancePath, ISymbol parent)
        {
            return new MdpVirtualStructInstance(instanceName, instancePath, parent, services);
        }
    }
}
