using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using System.Linq;
using System.Xml;

using TwinCAT.Ads;
using TwinCAT.Core;
using TwinCAT.PlugInFramework;
using TwinCAT.TypeSystem;
using TwinCAT.TypeSystem.Generic;
using TwinCAT.ValueAccess;


namespace TwinCAT.Mdp
{
    /// <summary>
    /// Loads the module symbols and their data types once, in the constructor, from the
    /// controller's info model and module list; the properties only hand out what the provider
    /// already holds.
    /// </summary>
    public class MdpSymbolLoader : ISymbolLoader, ISymbolProvider, IDynamicSymbolLoader
    {
        // Instanz vom Typ IInternalSymbolProvider diese Instanz behandelt die Namen aller Typen und Symboltypen
        // sowie die Sichtbarkeiten der Symtypen und Stypen untereinander
        IInternalSymbolProvider _provider;
        // Instanz für einen Symbol-Loader, der vom SymbolServer verwendet wird
        ISymbolFactoryServices _factoryServices;

        // Ein regulärer Ausdruck, um das Arraypattern in Datentypen zu erkennen
        private static Regex arrayRegEx = new Regex(arrayPattern, RegexOptions.IgnoreCase | RegexOptions.Compiled);
        /// <summary>
        /// Matches names like "INT[4]" into elementType "INT" and elements "4"; "INT[]" gives an
        /// empty elements group, which the array branch below treats as no dimension.
        /// </summary>
        private const string arrayPattern = @"(?<elementType>\w*)\[(?<elements>\d*)\]";

        // Ctor für den Symbolloader, siehe Beschreibung für Details
        public MdpSymbolLoader(ISession session, bool dynamicObjects)
        {
            // IInternalSymbolProvider instanzieren, hierbei kann der "Root", wie auch als "System"(Datentyprootknoten) benannt werden
            _provider = new MdpSymbolProvider("Root", "System");

            // verschiedene Variablen deklaren
            ISymbolFactory factory = null;
            IAccessorValue dynamicAccessor = null;

            // ValueCreationMode einstellen, damit dieser nur primitive Typeninstanzen conevrted,
            // der gültige Rest (skalierte Instanzen, EunmValues, etc.) kann dynamisch berechnet werden, falls erforderlich
            ValueCreationMode mode = ValueCreationMode.Primitives;

            // The dynamic path wraps the plain factory and accessor, so both branches read through
            // the same MdpValueAccessor.
            if (dynamicObjects)
            {
                DynamicValueFactory dynamicValueFactory = new DynamicValueFactory(mode);
                // Hier wird eine generische Instanz eines SymbolFactories erstellt, damit diese bei der Verwendung dynamischer Symbole kein konkretes Symbol von MdpSymbol casten muss
                factory = new DynamicSymbolFactory(new MdpSymbolFactory(), false);
                // Hier wird der ValueAccessor instanziert, der Werte lesen und schreiben kann
                dynamicAccessor = new DynamicValueAccessor(new MdpValueAccessor(new MdpValueFactory((MdpSession)session, mode), session), dynamicValueFactory, mode);
            }
            else
            {
                factory = new MdpSymbolFactory();
                dynamicAccessor = new MdpValueAccessor(new MdpValueFactory((MdpSession)session, mode), session);
            }

            // Der Binder ist für die Baumsichtbarkeit der Symbole und Typen verantwortlich.
            // ist Symbol2 im "Baum" ein Child von Symbol1, dann muss Symbol2 sich mit dem Symbol1 "binden", damit der integrierte SymbolWalker die Struktur der Symbole erkennt
            MdpBinder binder = new MdpBinder(_provider, factory, true);

            // Hier wird der ISymbolLoader für den SymbolServer erstellt
            _factoryServices = new SymbolFactoryServices(binder, factory, dynamicAccessor, session);

            // Hier müssen alle Symbole/Typen bekannt gemacht werden
            factory.Initialize(_factoryServices);

            // dann wird eine Liste mit Typen erzeugt im eine Instanz der "System" DataTypeCollection ZU bekommen, der integrierte SymbolWalker kann nicht jeden StrukturTyp auflösen
            DataTypeCollection buildInTypes = CreateBuildInTypes();

            // dann müssen die Typen in den Binder registriert, bzw. im IInternalSymbolProvider able bekannt seien, damit die Namesgebung und die Einbindung (Binding) funktioniert.
            binder.RegisterTypes(buildInTypes);

            // dann wird eine Liste mit allen verfügbaren Modulen im System ausgelesen
            List<MdpModuleInfo> modules = MdpService.ReadModules((AdsSession)session, new NullProgress());

            // bilden einer natürlichen Typenliste, um einfach auf die DataTypes je Module zugreifen zu können
            List<MdpModuleStructType> moduleTypes = new List<MdpModuleStructType>(buildInTypes.OfType<MdpModuleStructType>());

            // dann gehen wir die Modules durch, im den Root-Node "Modules" aufzufüllen
            foreach (MdpModuleInfo module in modules)
            {
                // The trimmed name becomes the symbol path below, so surrounding blanks from the
                // controller never end up in "Modules.<name>".
                var moduleName = module.Name.Trim();
                // für ein Symbol benötigen wir ein Symbolinfo (Allgeimeine Synmbolinformation) die den Symbolnamen, den Symboltyp und ggf. den Symbolchild Comment enthält
                ISymbolInfo symbolInfo = null;

                var id = module.Type;
                // Matched by numeric module type, not by name; the first type with that ID wins if
                // the info model lists it twice.
                var type = moduleTypes.FirstOrDefault(mt => mt.ModuleType == id);

                if (type != null)
                {
                    symbolInfo = new MdpSymbolInfo(string.Format("Modules.{0}", moduleName), type.Name);
                }
                else
                {
                    // Modules with no type in the info model still get a symbol, typed by the name
                    // "Unknown" only.
                    symbolInfo = new MdpSymbolInfo(string.Format("Modules.{0}", moduleName), "Unknown");
                }
                // mit dem Symbolfactory können wir die Instanz des Symbols erzeugen
                ISymbol symbol = factory.CreateInstance(symbolInfo, null);
                // symbol binding, symbol einbinden, im den Walker (im Runtime) die Struktur der Symbole erkennen zu lassen
                binder.Bind((IHierarchicalSymbol)symbol);
            }
        }


        /// <summary>
        /// Data types of the "System" namespace; this name has to match the one passed to
        /// MdpSymbolProvider in the constructor.
        /// </summary>
        public ReadOnlyDataTypeCollection<IDataType> BuildInTypes
        {
            get
            {
                return _provider.Namespaces["System"].DataTypes;
            }
        }

        private ModulesReaderService MdpService
        {
            get
            {
                return SingletonPlugIn<ModulesReaderService>.Instance;
            }
        }
        // Hier werden alle BuildIn-Typen des Systems gebündelt erzeugt
        // Mit Buildin-Typen sind verschiedene Bereiche gemeint (exemplarisch)
        // - Basistypen wie "BOOL" oder "DINT", jene sind Primitive Types
        // - StringsÜberstrukturierte Typen uch "STRING( 20)" sind strukturierte Typen, aber ebenfalls primitive Types, weil sie nur aus Werten bestehen
        // - Arraytypen wie "ARRAY [ 0..3 ] OF INT" sind ebenfalls strukturierte Typen, gehören aber in den Bereich Build-In-Types

        // Welche Typen sind darüber hinaus "Build In Types"? es gibt hier viele Zuordnungsmöglichkeiten:
        // - Typen des MDP-Systems sind "Build-In-Types", andere Protokolle verwenden eigene BuildIn-Typen, z.B. (EtherCAT, Profibus, etc. etc...)
        private TwinCAT.TypeSystem.DataTypeCollection CreateBuildInTypes()
        {
            // dieser Funktionsbaustein lädt die InfoModel Datei, ob es wirklich Sinn macht, das auf Plugin-Ebene XML-Datei einzulesen, darüber kann man sich streiten,
            // die Vorteile liegen auf der Hand: wir können das Netzwerk jederzeit scannen, die Informationen sind sofort verfügbar
            // der Nachteil ist, dass wir immer die Datei lesen müssen, gleichwohl wie oft wir lesen, ggf. sollte man das Verhalten in den Funktionbaustein ReadInfoModel einbauen

            XmlDocument infoModel = MdpService.ReadInfoModel();

            DataTypeCollection tempTypes = new DataTypeCollection();

            // Plain data types must be added first, because module tables, array element types and
            // service parameters look their types up in this same collection.
            createDataTypes(infoModel, tempTypes);
            createModuleTypes(infoModel, tempTypes);

            return tempTypes;
        }

        // Anschließend gehen wir die "Datentyproot" knoten durch, um alle Module als Struktur zu erstellen
        private void createModuleTypes(XmlDocument xml, DataTypeCollection buildInTypes)
        {
            foreach (XmlElement xmlModule in xml.SelectNodes("MdpInformationModel/MdpModules/MdpModuleType"))
            {
                string moduleName;
                int moduleType;
                MemberCollection moduleMembers = new MemberCollection();
                RpcMethodCollection rpcMethods = new RpcMethodCollection();


                moduleName = xmlModule.SelectSingleNode("Name").InnerText;
                // TypeID is read as hex, so "0x1A" or "1A" both give 26; this value is compared
                // with MdpModuleInfo.Type when binding modules.
                moduleType = Convert.ToInt32(xmlModule.SelectSingleNode("TypeID").InnerText, 16);

                // hier wird der Modultyp, der mit einem Tabellen-Ordner bestückt sein kann, erstellt
                MdpModuleStructType mdpType = new MdpModuleStructType(moduleName, moduleType, moduleMembers, rpcMethods);

                // und hier werden die Strukturkomponenten gebildet
                // dabei muss bei Arraykomponenten aufgepasst werden, die Länge wird erst, wenn die Modulinstanz erstellt wird, gelesen, die Länge arbeitet dann ja mit aktuellen Werten
                // wir erstellen hier einfach ein "empty/null" Array ohne Dimensionierungen und später, wenn die Info bekannt ist, wird es auf Symbolebene aktualisiert.
                foreach (XmlElement xmlTable in xmlModule.SelectNodes("Tables/Table"))
                {
                    byte tableId;
                    bool tableDynamic = false;

                    // Table IDs outside 0..255 make byte.Parse throw and stop loading the whole
                    // info model.
                    tableId = byte.Parse(xmlTable.GetAttribute("id"));

                    if (xmlTable.GetAttribute("dynamic") != string.Empty)
                    {
                        tableDynamic = XmlConvert.ToBoolean(xmlTable.GetAttribute("dynamic"));
                    }

                    // Table 0 is skipped and gets no member.
                    if (tableId > 0)
                    {
                        string tableName;

                        tableName = xmlTable.SelectSingleNode("Name").InnerText;

                        MdpMember tableInstance = null;

                        if (tableDynamic)
                        {
                            // A dynamic table is modelled as one array whose element type is the
                            // type of entry subIndex 1; other entries are not read.
                            XmlNode xmlTableData = xmlTable.SelectSingleNode("Entry[@subIndex='1']");
                            string tableDataName;
                            string tableDataTypeStr = null;
                            IDataType tableDataType = null;

                            tableDataName = xmlTableData.SelectSingleNode("Name").InnerText;
                            tableDataTypeStr = xmlTableData.SelectSingleNode("Type").InnerText;

                            // On an unknown type name, tableDataType stays null and the cast below
                            // passes null on as the element type.
                            buildInTypes.TryGetType(tableDataTypeStr, out tableDataType);

                            // Left empty on purpose: the element count is only known from the
                            // device and is set on read by SetDimensions.
                            DimensionCollection dimension = new DimensionCollection();

                            // ArrayAccessor, wird später initialisiert, hier müssen noch Dimensions angepasst werden
                            MdpTableArrayType tableDataArrayType = new MdpTableArrayType(tableName, 0x08, tableId, dimension, (MdpDataType)tableDataType);

                            // und das Array als Member verwenden
                            tableInstance = new MdpMember(tableName, tableDataArrayType, mdpType);
                        }
                        else
                        {
                            MemberCollection tableMembers = new MemberCollection();
                            MdpTableStructType mdpTableType = new MdpTableStructType(tableName, 0x08, tableId, tableMembers);

                            tableInstance = new MdpMember(tableName, mdpTableType, mdpType);

                            foreach (XmlElement xmlTableData in xmlTable.SelectNodes("Entry"))
                            {
                                int tableDataSubIndex;

                                // SubIndex 0 is skipped; the reader uses subindex 0 of a table as
                                // its entry count.
                                tableDataSubIndex = int.Parse(xmlTableData.GetAttribute("subIndex"));

                                if (tableDataSubIndex > 0)
                                {
                                    bool tableDataDynamic = false;
                                    int tableDataLength = 0;

                                    if (xmlTableData.GetAttribute("dynamic") != string.Empty)
                                    {
                                        tableDataDynamic = XmlConvert.ToBoolean(xmlTableData.GetAttribute("dynamic"));

                                        if (tableDataDynamic)
                                        {
                                            // Length stays 0 if "lengthIs" is missing or not a
                                            // number.
                                            int.TryParse(xmlTableData.GetAttribute("lengthIs"), out tableDataLength);
                                        }
                                    }

                                    string tableDataName = xmlTableData.SelectSingleNode("Name").InnerText;

                                    string tableDataTypeStr = xmlTableData.SelectSingleNode("Type").InnerText;

                                    IDataType tableDataType = null;
                                    buildInTypes.TryGetType(tableDataTypeStr, out tableDataType);

                                    MdpMember tableDataInstance = null;

                                    if (tableDataDynamic)
                                    {
                                        if (tableDataType != null)
                                        {
                                            // The index is 0x8000 plus the table ID, e.g. table 3
                                            // gives 0x8003.
                                            tableDataInstance = new MdpDynamicTableMember(tableDataName, (ushort)(0x8000 + tableId), (byte)tableDataSubIndex, tableDataType, mdpType, mdpTableType, (byte)tableDataLength);
                                        }
                                        else
                                        {
                                            // Same member built with the type name when the type
                                            // is not in the collection, so unknown types do not
                                            // drop the entry.
                                            tableDataInstance = new MdpDynamicTableMember(tableDataName, (ushort)(0x8000 + tableId), (byte)tableDataSubIndex, tableDataTypeStr, mdpType, mdpTableType, (byte)tableDataLength);
                                        }
                                        tableMembers.Add(tableDataInstance);
                                    }
                                    else
                                    {
                                        if (tableDataType != null)
                                        {
                                            tableDataInstance = new MdpTableMember(tableDataName, (ushort)(0x8000 + tableId), (byte)tableDataSubIndex, tableDataType, mdpType, mdpTableType);
                                        }
                                        else
                                        {
                                            tableDataInstance = new MdpTableMember(tableDataName, (ushort)(0x8000 + tableId), (byte)tableDataSubIndex, tableDataTypeStr, mdpType, mdpTableType);
                                        }
                                        tableMembers.Add(tableDataInstance);
                                    }
                                }
                            }
                        }
                        moduleMembers.Add(tableInstance);
                    }
                }

                //hier müssen die Dienste für den Struct abgearbeitet werden...
                foreach (XmlElement rpcMemberXml in xmlModule.SelectNodes("ServiceTransferObjects/ServiceTransferObject"))
                {
                    int id = int.Parse(rpcMemberXml.GetAttribute("id"));
                    string name = rpcMemberXml.SelectSingleNode("Name").InnerText;
                    XmlNodeList inputParams = rpcMemberXml.SelectNodes("Params[@type='input']/Param");
                    XmlNodeList outputParams = rpcMemberXml.SelectNodes("Params[@type='output']/Param");
                    RpcMethodParameterCollection inputParamCollection = new RpcMethodParameterCollection();

                    if (inputParams != null)
                    {
                        foreach (XmlElement inputParam in inputParams)
                        {
                            XmlElement type = (XmlElement)inputParam.SelectSingleNode("Type");
                            string paramName = inputParam.SelectSingleNode("Name").InnerText;
                            string paramTypeString = type.InnerText;
                            string lengthString = type.GetAttribute("lengthIs");
                            // The indexer is used here, unlike TryGetType above, so an unknown
                            // parameter type is not skipped silently.
                            MdpDataType paramType = (MdpDataType)buildInTypes[paramTypeString];
                            MdpRpcMethodParameter parameter = new MdpRpcMethodParameter(paramName, paramType, lengthString);

                            inputParamCollection.Add(parameter);
                        }
                    }

                    RpcMethodParameterCollection outputParamCollection = new RpcMethodParameterCollection();

                    if (outputParams != null)
                    {
                        foreach (XmlElement outputParam in outputParams)
                        {
                            MdpRpcMethodParameter parameter = null;

                            string paramName = outputParam.SelectSingleNode("Name").InnerText;
                            string typeString = outputParam.SelectSingleNode("Type").InnerText;
                            MdpDataType paramType = (MdpDataType)buildInTypes[typeString];

                            parameter = new MdpRpcMethodParameter(paramName, paramType, null);

                            outputParamCollection.Add(parameter);
                        }
                    }

                    // The service ID is cast to byte, so IDs above 255 wrap.
                    MdpRpcMethod rpcMethod = new MdpRpcMethod(name, 0x0B, (byte)id, inputParamCollection, outputParamCollection);

                    rpcMethods.Add(rpcMethod);
                }

                // Added only after its tables and services are complete, so a module type is never
                // in the collection half built.
                buildInTypes.Add(mdpType);
            }
        }

        // Hier werden alle Datentypen gebildet
        private static DataTypeCollection createDataTypes(XmlDocument xml, DataTypeCollection buildInTypes)
        {
            // hier durchlaufen wir alle Knoten, wobei der Typknoten die hier relevant ist
            foreach (XmlElement typeNode in xml.SelectNodes("MdpInformationModel/DataTypes/DataType"))
            {
                string name;
                int size;
                int length;
                DataTypeCategory category;
                bool numericDataType;
                bool unsignedDataType;

                name = typeNode.InnerText;
                length = -1;
                size = -1;
                category = DataTypeCategory.Primitive;
                numericDataType = false;
                unsignedDataType = false;

                // If "cat" is missing or unknown, the category stays Primitive from the default
                // above.
                if (!Enum.TryParse(typeNode.GetAttribute("cat"), out category))
                    category = DataTypeCategory.Primitive;

                if (category == DataTypeCategory.Primitive)
                {
                    if (typeNode.GetAttribute("numeric") != string.Empty)
                        numericDataType = XmlConvert.ToBoolean(typeNode.GetAttribute("numeric"));

                    if (typeNode.GetAttribute("unsigned") != string.Empty)
                        unsignedDataType = XmlConvert.ToBoolean(typeNode.GetAttribute("unsigned"));

                    AdsDatatypeId adsDatatypeID = AdsDatatypeId.ADST_BIGTYPE;
                    // Defaults to ADST_BIGTYPE when "dataTypeId" is missing or not an
                    // AdsDatatypeId name.
                    if (!Enum.TryParse(typeNode.GetAttribute("dataTypeId"), out adsDatatypeID))
                        adsDatatypeID = AdsDatatypeId.ADST_BIGTYPE;

                    if (typeNode.GetAttribute("size") != string.Empty)
                        int.TryParse(typeNode.GetAttribute("size"), out size);

                    PrimitiveTypeFlags flags = PrimitiveTypeFlags.None;
                    if (unsignedDataType)
                        flags |= PrimitiveTypeFlags.Unsigned;

                    if (numericDataType)
                        flags |= PrimitiveTypeFlags.Numeric;

                    MdpDataType mdpType = new MdpDataType(DataTypeCategory.Primitive, name, size, flags, adsDatatypeID);

                    buildInTypes.Add(mdpType);
                }
                else if (category == DataTypeCategory.String)
                {
                    // Length stays -1 if absent, or 0 if the attribute is present but not a
                    // number.
                    int.TryParse(typeNode.GetAttribute("length"), out length);

                    MdpStringType mdpType = new MdpStringType(name, length);
                    buildInTypes.Add(mdpType);
                }
                else if (category == DataTypeCategory.Array)
                {
                    // Array names that do not match the pattern are dropped without a type.
                    Match m = arrayRegEx.Match(name);
                    if (m.Success)
                    {
                        string arrayElementTypeStr = m.Groups["elementType"].Value;
                        string arrayElementsStr = m.Groups["elements"].Value;
                        int arrayElements = -1;

                        if (!string.IsNullOrEmpty(arrayElementsStr))
                        {
                            arrayElements = int.Parse(arrayElementsStr);
                        }

                        // The element type must come earlier in the file than the array using it,
                        // otherwise the indexer lookup fails.
                        MdpDataType elementType = (MdpDataType)buildInTypes[arrayElementTypeStr];
                        DimensionCollection dims = new DimensionCollection();

                        if (arrayElements >= 0)
                        {
                            // A size in the name such as "INT[4]" gives one dimension starting at
                            // 0 with 4 elements; "INT[]" gets no dimension.
                            Dimension d = new Dimension(0, arrayElements);
                            dims.Add(d);
                        }

                        MdpArrayType mdpType = new MdpArrayType(name, dims, elementType);
                        buildInTypes.Add(mdpType);
                    }
                }
            }

            return buildInTypes;
        }


        // ab hier brauchen wir nur noch bekannte Methoden

        #region ISymbolLoader Members

        public ReadOnlyDataTypeCollection DataTypes
        {
            get
            {
                return _provider.DataTypes;
            }
        }

        public ReadOnlyNamespaceCollection Namespaces
        {
            get
            {
                return _provider.Namespaces;
            }
        }

        public INamespace<IDataType> RootNamespace
        {
            get
            {
                return _provider.RootNamespace;
            }
        }

        public string RootNamespaceName
        {
            get
            {
                return this.RootNamespace.Name;
            }
        }

        public ReadOnlySymbolCollection Symbols
        {
            get
            {
                return _provider.Symbols;
            }
        }
        public DynamicSymbolsContainer SymbolsDynamic
        {
            get
            {
                // A new wrapper on each call, over the same live symbol collection.
                return new DynamicSymbolsContainer(_provider.SymbolsInternal);
            }
        }
        #endregion
    }
}
