/*
 * Fixes the generic SymbolIterator to ISymbol and forwards each constructor to the base; the two
 * shorter overloads chain to the longer ones with a null predicate and leave its handling to the
 * base class.
 */
using System;
using System.Collections.Generic;

using TwinCAT.TypeSystem;
using TwinCAT.TypeSystem.Generic;

internal class SymbolIterator : TwinCAT.TypeSystem.Generic.SymbolIterator<ISymbol>
{
    public SymbolIterator(IInstanceCollection<ISymbol> coll, Func<ISymbol, bool> predicate)
        : base(coll, predicate)
    {
    }

    public SymbolIterator(IEnumerable<ISymbol> coll, bool recurse, Func<ISymbol, bool> predicate)
        : base(coll, recurse, predicate)
    {
    }

    public SymbolIterator(IInstanceCollection<ISymbol> coll)
        : this(coll, null)
    {
    }

    public SymbolIterator(IEnumerable<ISymbol> coll, bool recurse)
        : this(coll, recurse, null)
    {
    }
}
