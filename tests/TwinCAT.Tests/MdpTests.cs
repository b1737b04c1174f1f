/*
 * Tests the MDP layer over the PLC1 device that MdpHost.Setup loads. A session provider resolves a
 * route name to the target's system-service address, and the symbol loader turns the device's
 * modules into a Modules symbol tree, in dynamic or plain form. Each entry's value accessor then
 * reads that entry's value from the device. Find and Accessor let the theories run the same checks
 * in both modes, while the ModuleInfo and InfoModel tests check the address arithmetic and the
 * type model under the symbols.
 */
using System;
using System.Linq;
using TwinCAT.Ads;
using TwinCAT.Mdp;
using TwinCAT.SystemService;
using TwinCAT.TypeSystem;
using TwinCAT.ValueAccess;
using Xunit;

namespace TwinCAT.Tests
{
    public class MdpTests
    {
        /// <summary>
        /// xUnit builds a new instance for every test, so this initializer runs AdsDevice.Load and
        /// the PLC1 route registration before each test.
        /// </summary>
        readonly AdsDevice _plc1 = MdpHost.Setup();

        static MdpSession Session(bool dynamicSymbols) => new MdpSessionProvider().Create("PLC1", new MdpSessionSettings(dynamicSymbols));

        /// <summary>
        /// Walks from the Modules root one dotted segment at a time; "CPU.Properties.Frequency"
        /// goes Modules, CPU, Properties, Frequency.
        /// </summary>
        static ISymbol Find(MdpSession session, string path)
        {
            ISymbol symbol = session.SymbolServer.Symbols["Modules"];
            foreach (var name in path.Split('.')) symbol = symbol.SubSymbols[name];
            return symbol;
        }

        /// <summary>
        /// In dynamic mode the symbols are DynamicSymbol wrappers, so the MdpSymbol holding the
        /// ValueAccessor is reached through Unwrap; plain symbols are cast directly.
        /// </summary>
        static IAccessorValue Accessor(ISymbol symbol) => ((MdpSymbol)(symbol is DynamicSymbol d ? d.Unwrap() : symbol)).ValueAccessor;

        [Fact]
        public void Create_KnownRoute_GivesSessionToItsSystemService()
        {
            // A null settings argument is accepted, and the session address pairs PLC1's net id
            // with the SystemService port.
            MdpSession session = new MdpSessionProvider().Create("PLC1", null);

            Assert.Equal(new AmsAddress(MdpHost.Plc1, AmsPort.SystemService), session.Address);
        }

        [Fact]
        public void Create_UnknownRoute_ThrowsTargetNotRegistered()
        {
            // PLC9 has no registered route, unlike PLC1, which Setup adds.
            Assert.Throws<TargetNotRegisteredException>(() => new MdpSessionProvider().Create("PLC9", null));
        }

        [Theory]
        [InlineData(true)]
        [InlineData(false)]
        public void SymbolLoader_BuildsModulesWithTablesAndEntries(bool dynamicSymbols)
        {
            var modules = Session(dynamicSymbols).SymbolServer.Symbols["Modules"];

            // Each module's type name equals its instance name, as the next assertion checks.
            Assert.Equal(new[] { "CPU", "NIC", "Fan" }, modules.SubSymbols.Select(m => m.InstanceName));
            Assert.Equal(new[] { "CPU", "NIC", "Fan" }, modules.SubSymbols.Select(m => m.TypeName));
            var nic = modules.SubSymbols["NIC"].SubSymbols["Properties"];
            Assert.Equal(new[] { "MacAddress:STRING", "IPAddress:STRING", "DHCP:BOOL" }, nic.SubSymbols.Select(e => e.InstanceName + ":" + e.TypeName));
            Assert.Equal("Modules.NIC.Properties.DHCP", nic.SubSymbols["DHCP"].InstancePath);
            // Fan's Speeds table is built as an array type rather than a struct.
            Assert.Equal(DataTypeCategory.Array, modules.SubSymbols["Fan"].SubSymbols["Speeds"].Category);
            // The mode flag alone decides whether modules come out wrapped as DynamicSymbol.
            Assert.Equal(dynamicSymbols, modules.SubSymbols["CPU"] is DynamicSymbol);
        }

        [Fact]
        public void DynamicMode_ModulesAreDynamicMembers()
        {
            // The second constructor argument turns dynamic symbols on; SymbolsDynamic lets
            // modules, tables and entries be reached as member names.
            dynamic root = new MdpSymbolLoader(Session(true), true).SymbolsDynamic;

            ISymbol usage = root.Modules.CPU.Properties.Usage;

            Assert.Equal("Modules.CPU.Properties.Usage", usage.InstancePath);
        }

        [Theory]
        [InlineData(true)]
        [InlineData(false)]
        public void ReadValue_StaticAndStringEntries_GiveTheDeviceValues(bool dynamicSymbols)
        {
            var session = Session(dynamicSymbols);
            var frequency = Find(session, "CPU.Properties.Frequency");
            var temperature = Find(session, "CPU.Properties.Temperature");
            var ip = Find(session, "NIC.Properties.IPAddress");

            // ReadValue returns object, so the literal types fix the expected CLR types: Frequency
            // as uint 2400, Temperature as short 45 and the IP address entry as a string.
            Assert.Equal(2400u, Accessor(frequency).ReadValue(frequency, out _));
            Assert.Equal((short)45, Accessor(temperature).ReadValue(temperature, out _));
            Assert.Equal("198.51.100.7", Accessor(ip).ReadValue(ip, out _));
        }

        [Fact]
        public void TryReadValue_DynamicTable_GivesCountElementsFromTheDevice()
        {
            // The table is read in plain mode; its element count is not known until the device
            // answers.
            var speeds = Find(Session(false), "Fan.Speeds");

            int err = Accessor(speeds).TryReadValue(speeds, out byte[] raw, out _);

            Assert.Equal(0, err);
            // The raw buffer holds two 2-byte elements back to back, read at offsets 0 and 2.
            Assert.Equal(new ushort[] { 1200, 1350 }, new[] { BitConverter.ToUInt16(raw, 0), BitConverter.ToUInt16(raw, 2) });
            // After the read, the array type reports the two elements the device gave.
            Assert.Equal(2, ((IArrayType)speeds.DataType).Dimensions.ElementCount);
        }

        [Fact]
        public void TryReadValue_DeviceError_SurfacesAsErrorCode()
        {
            var usage = Find(Session(false), "CPU.Properties.Usage");
            // Keeps the device value at this group and offset so the finally block can put it back
            // after the deletion.
            var saved = _plc1.Get(0xF302, 0x80110002);
            _plc1.Delete(0xF302, 0x80110002);
            try
            {
                // With the value gone, TryReadValue returns the ADS error code instead of
                // throwing, while ReadValue throws AdsErrorException for the same failure.
                int err = Accessor(usage).TryReadValue(usage, out _, out _);

                Assert.Equal((int)AdsErrorCode.DeviceInvalidOffset, err);
                Assert.Throws<AdsErrorException>(() => Accessor(usage).ReadValue(usage, out _));
            }
            finally
            {
                // Restored even when an assertion fails, so later tests still find the value.
                _plc1.Set(0xF302, 0x80110002, saved);
            }
        }

        [Theory]
        [InlineData(0x001B0003u, ModuleType.Fan, 3, (ushort)0x8031, (uint)0x00380002)]
        public void ModuleInfo_SplitsTypeAndIdAndAddressesTables(uint typeId, ModuleType type, int id, ushort tableAddress, uint address)
        {
            // The expected id 3 is the low 16 bits of 0x001B0003; the type and both addresses are
            // asserted as given, for the arguments (0x08, 1) and (0x08, 2).
            var module = new MdpModuleInfo("M", typeId, 0);

            Assert.Equal(type, module.Type);
            Assert.Equal(id, module.Id);
            Assert.Equal(tableAddress, module.GetTableAddress(0x08, 1));
            Assert.Equal(address, module.GetAddress(0x08, 2));
        }

        [Fact]
        public void InfoModel_MapsTypesTablesAndEntries()
        {
            var types = Session(false).SymbolServer.DataTypes;

            // UINT16 maps to a 2-byte unsigned numeric primitive with the ADS id ADST_UINT16.
            var uint16 = (MdpDataType)types.Single(t => t.Name == "UINT16");
            Assert.Equal(2, uint16.Size);
            Assert.Equal(AdsDatatypeId.ADST_UINT16, uint16.DataTypeId);
            Assert.Equal(PrimitiveTypeFlags.Unsigned | PrimitiveTypeFlags.Numeric, uint16.PrimitiveFlags);
            Assert.IsType<MdpStringType>(types.Single(t => t.Name == "STRING"));
            var cpu = (MdpModuleStructType)types.Single(t => t.Name == "CPU");
            Assert.Equal(ModuleType.CPU, cpu.ModuleType);
            // The CPU module type has a single member, whose type is its table struct.
            var table = (MdpTableStructType)cpu.Members.Single().DataType;
            Assert.Equal((byte)1, table.TableId);
            Assert.Equal(new ushort[] { 1, 2, 3 }, table.Members.Cast<MdpTableMember>().Select(m => m.SubIndex));
            // Besides sub-indices 1 to 3, each member carries its table index; the first one's is
            // 0x8001.
            Assert.Equal((ushort)0x8001, ((MdpTableMember)table.Members[0]).TableIndex);
            var fan = (MdpModuleStructType)types.Single(t => t.Name == "Fan");
            var speeds = Assert.IsType<MdpTableArrayType>(fan.Members.Single().DataType);
            // The Fan table array reuses the very UINT16 type instance as its element type, not a
            // copy.
            Assert.Same(uint16, speeds.ElementType);
        }
    }
}
