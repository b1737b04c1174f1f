/*
 * Reads MDP table values for symbols and invokes module service methods. Each read gets the
 * symbol's enclosing table and module instances from the MdpValueFactory and finds the table
 * address through the factory's module list. It then reads with a new MdpAccessorReader. Subindex
 * 0 of a table holds its entry count. Result 0 means success, and -1 means nothing was read.
 */
using System;
using System.Linq;
using System.Text;
using System.Runtime.InteropServices;

using TwinCAT.Ads;
using TwinCAT.TypeSystem;
using TwinCAT.ValueAccess;

namespace TwinCAT.Mdp
{
  public class MdpValueAccessor : ValueAccessor, IAccessorRpc
  {
    private MdpSession _mdpSession;
    private MdpSessionProvider _mdpSessionProvider;

    public MdpValueAccessor(IAccessorValueFactory factory, ISession session)
      : base(factory, session)
    {
      // Both casts throw unless the session is an MdpSession whose Provider is an
      // MdpSessionProvider.
      _mdpSession = (MdpSession)session;
      _mdpSessionProvider = (MdpSessionProvider)session.Provider;
    }

    #region IAccessorArray

    /// <summary>
    /// Reads one element of a table array. It returns -1 with a null value when the symbol has no
    /// enclosing table or module.
    /// </summary>
    public override int TryReadArrayElementValue(TwinCAT.TypeSystem.ISymbol arrayInstance, int[] indices, out byte[] value, out DateTime utcReadTime)
    {
      utcReadTime = DateTime.UtcNow;

      byte[] outBuffer = new byte[arrayInstance.ByteSize];

      IArrayType arrayType = (IArrayType)arrayInstance.DataType;
      IDataType elementType = arrayType.ElementType;

      int elements = arrayType.Dimensions.ElementCount;
      int size = elementType.ByteSize;

      int subIndex = ArrayIndexConverter.IndicesToSubIndex(indices, (IArrayType)arrayInstance.DataType);

      int result = -1;
      int readBytes = -1;
      value = null;

      MdpSymbol tableSymbol = ((MdpValueFactory)this.ValueFactory).GetTableInstance(arrayInstance);
      MdpSymbol moduleSymbol = ((MdpValueFactory)this.ValueFactory).GetModuleInstance(arrayInstance);

      if (tableSymbol != null && moduleSymbol != null)
      {
        MdpTableArrayType tableDataType = (MdpTableArrayType)tableSymbol.DataType;
        MdpModuleStructType moduleDataType = (MdpModuleStructType)moduleSymbol.DataType;

        // Single throws when the factory's module list holds no module of this module type, or
        // more than one.
        ushort tableAddress = ((MdpValueFactory)this.ValueFactory).Modules.Single(module => module.Type == moduleDataType.ModuleType).GetTableAddress(tableDataType.AreaCode, tableDataType.TableId);

        MdpAccessorReader reader = new MdpAccessorReader((MdpSession)session);

        // Reads the single element from the device; subindex 0 holds the count, so element n is at n + 1.
        result = (int)reader.TryReadValue(tableAddress, (ushort)(subIndex + 1), (MdpDataType)elementType, out value, out readBytes);
      }

      return result;
    }

    /// <summary>
    /// Reads a single table entry or a whole table array. The result stays -1 when there is no
    /// table or module, when a struct-table symbol is not primitive, or when the table is neither a
    /// struct nor an array.
    /// </summary>
    public override int TryReadValue(ISymbol symbol, out byte[] value, out DateTime utcReadTime)
    {
      int result = -1;
      int readBytes = -1;

      utcReadTime = DateTime.UtcNow;
      value = null;

      MdpSymbol tableSymbol = ((MdpValueFactory)this.ValueFactory).GetTableInstance(symbol);
      MdpSymbol moduleSymbol = ((MdpValueFactory)this.ValueFactory).GetModuleInstance(symbol);

      if (tableSymbol != null && moduleSymbol != null)
      {
        if (tableSymbol.Category == DataTypeCategory.Struct)
        {
          MdpTableStructType tableDataType = (MdpTableStructType)tableSymbol.DataType;
          MdpModuleStructType moduleDataType = (MdpModuleStructType)moduleSymbol.DataType;

          ushort tableAddress = ((MdpValueFactory)this.ValueFactory).Modules.Single(module => module.Type == moduleDataType.ModuleType).GetTableAddress(tableDataType.AreaCode, tableDataType.TableId);

          MdpAccessorReader reader = new MdpAccessorReader((MdpSession)session);

          // Finds the symbol's table member by instance name. Single throws if no member or
          // several members match.
          MdpTableMember tableMember = (MdpTableMember)tableDataType.Members.Single(m => m.InstanceName == symbol.InstanceName);

          if (tableMember is MdpDynamicTableMember)
          {
            if (symbol.IsPrimitiveType)
            {
              ushort num;
              // A dynamic member's length is the table's entry count, so the count is read first.
              // Only when that read succeeds does the code read that many items from the member's
              // subindex; a count of 3 reads three items.
              result = (int)reader.TryReadValue(tableAddress, (ushort)0, out num);
              if (result == 0)
              {
                result = (int)reader.TryReadArrayValue(tableAddress, tableMember.SubIndex, (MdpDataType)symbol.DataType, num, out value, out readBytes);
              }
            }
          }
          else if (symbol.IsPrimitiveType)
          {
            if (symbol.Category == DataTypeCategory.String)
            {
              // Strings are read with a fixed limit of 255, using Encoding.Default.
              result = (int)reader.TryReadString(tableAddress, tableMember.SubIndex, (MdpDataType)symbol.DataType, 255, Encoding.Default, out value, out readBytes);
            }
            else
            {
              result = (int)reader.TryReadValue(tableAddress, tableMember.SubIndex, (MdpDataType)symbol.DataType, out value, out readBytes);
            }
          }
        }
        else if (tableSymbol.Category == DataTypeCategory.Array)
        {
          MdpTableArrayType tableDataType = (MdpTableArrayType)tableSymbol.DataType;
          MdpModuleStructType moduleDataType = (MdpModuleStructType)moduleSymbol.DataType;

          ushort tableAddress = ((MdpValueFactory)this.ValueFactory).Modules.Single(module => module.Type == moduleDataType.ModuleType).GetTableAddress(tableDataType.AreaCode, tableDataType.TableId);

          MdpAccessorReader reader = new MdpAccessorReader((MdpSession)session);

          ushort dims;
          result = (int)reader.TryReadValue(tableAddress, (ushort)0, out dims);
          if (result == 0)
          {
            // Applies the count just read to the table's array type before reading the elements,
            // so the type matches the device's current length.
            tableDataType.SetDimensions(dims);

            // Reads dims elements, starting at subindex 1.
            result = (int)reader.TryReadArrayValue(tableAddress, (ushort)1, (MdpDataType)tableDataType.ElementType, dims, out value, out readBytes);
          }
        }
      }
      return result;
    }

    #endregion

    #region IAccessorRpc

    /// <summary>
    /// Marshals the parameters into an input buffer and, if the method has output, unmarshals the
    /// output stream's buffer into returnValue. It returns 0 on success and 1 if anything in the
    /// try block throws.
    /// </summary>
    public int TryInvokeRpcMethod(IInstance instance, IRpcMethod method, object[] parameters, out object returnValue, out DateTime utcInvokeTime)
    {
      int result = 1;
      returnValue = null;
      utcInvokeTime = DateTime.MinValue;

      // These casts run before the try block, so a wrong instance or method type throws to the
      // caller instead of returning 1.
      MdpStructInstance structInstance = (MdpStructInstance)instance;
      MdpModuleStructType moduleDataType = (MdpModuleStructType)structInstance.DataType;
      MdpRpcMethod mdpRpcMethod = (MdpRpcMethod)method;

      byte areaCode = (byte)mdpRpcMethod.AreaCode;
      byte tableId = mdpRpcMethod.TableId;

      // The marshaller works through the instance's binder, which must be an MdpBinder.
      MdpMarshaller marshaller = new MdpMarshaller((MdpBinder)structInstance.Binder);

      int writeLength = marshaller.GetInMarshallingSize(method, parameters);
      // The output size is computed with an empty argument array rather than the caller's
      // parameters.
      int outLength = marshaller.GetOutMarshallingSize(method, new object[0]);

      try
      {
        byte[] inBuffer = new byte[writeLength];
        marshaller.MarshallParameters(method, parameters, inBuffer, 0);

        using (AdsStream baInDesc = new AdsStream(inBuffer))
        using (AdsStream baOutDesc = new AdsStream(outLength))
        {
          utcInvokeTime = DateTime.UtcNow;

          // When the output size is 0, unmarshalling is skipped and returnValue stays null.
          if (outLength > 0)
          {
            marshaller.UnmarshalRpcMethod(method, parameters, baOutDesc.GetBuffer(), out returnValue);
          }

          result = 0;
        }
      }
      catch (Exception)
      {
        result = 1;
      }

      return result;
    }

    #endregion
  }
}
