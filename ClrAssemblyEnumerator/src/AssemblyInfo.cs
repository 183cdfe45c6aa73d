using System;
using System.Collections.Generic;
using System.Text;
using System.Reflection;
using System.Data.SqlTypes;
using Microsoft.SqlServer.Server;
using VelmeNex.ZennoRia.DBEngine.SQL;
using System.IO;

namespace ClrAssemblyEnumerator
{
    public class AssemblyInfo
    {
        private Assembly _assembly = null;
        private string _assemblyName = null;
        private AssemblyProcedureNameType _nameType;
        private string _schemaName = null;

        private Dictionary<string, string> _functions = new Dictionary<string, string>();
        public Dictionary<string, string> Functions
        {
            get { return _functions; }
        }

        private Dictionary<string, string> _sprocs = new Dictionary<string, string>();
        public Dictionary<string, string> Sprocs
        {
            get { return _sprocs; }
        }

        public string AssemblyName
        {
            get { return _assemblyName; }
        }

        public AssemblyInfo(string assemblyPath, AssemblyProcedureNameType nameType, string schema)
        {
            _assembly = Assembly.LoadFile(assemblyPath);
            _nameType = nameType;
            _schemaName = schema;
            ParseSprocsAndFunctions();
        }

        private AssemblyInfo(BinaryReader br)
        {
            _assemblyName = br.ReadString();
            int sprocCount = br.ReadInt32();
            for (int i = 0; i < sprocCount; i++)
            {
                _sprocs.Add(br.ReadString(), br.ReadString());
            }
            int functionCount = br.ReadInt32();
            for (int i = 0; i < functionCount; i++)
            {
                _functions.Add(br.ReadString(), br.ReadString());
            }
        }

        /// <summary>
        /// Creates a fully ready-to-go, copy-and-paste TSQL function definition. Note, this will only handle
        /// assemblies created by ClrAssembler, or those which adhere to its standards.
        /// </summary>
        private string CreateExtendedFunction(MethodInfo method)
        {
            StringBuilder sb = new StringBuilder(1024);
            ParameterInfo[] parms = null;
            ParameterInfo parm = null;
            int i = 0;

            sb.Append("(");
            parms = method.GetParameters();
            for (i = 0; i < parms.Length; i++)
            {
                parm = parms[i];
                sb.Append("@");
                sb.Append(parm.Name);
                sb.Append(" ");
                sb.Append(GetSqlTypeFromDotNetType(parm.ParameterType));
                if (i < parms.Length - 1)
                {
                    sb.AppendLine(",");
                }
                else
                {
                    sb.Append(Environment.NewLine);
                }
            }

            sb.Append(")");

            if (method.ReturnType == typeof(System.Collections.IEnumerable))
            {
                sb.Append("RETURNS TABLE (");
                sb.Append(GetTableDefinitionForFunction(method));
                sb.Append(")");
            }
            else
            {
                sb.Append("RETURNS ");
                sb.Append(GetSqlTypeFromDotNetType(method.ReturnType));
            }

            sb.AppendLine(" WITH EXECUTE AS CALLER AS");

            sb.Append("EXTERNAL NAME [");
            sb.Append(_assembly.GetName().Name);
            sb.Append("].[");
            sb.Append(method.DeclaringType.FullName);
            sb.Append("].[");
            sb.Append(method.Name);
            sb.AppendLine("]");

            return sb.ToString();
        }

        private string GetTableDefinitionForFunction(MethodInfo method)
        {
            object[] attributes = null;

            attributes = method.GetCustomAttributes(typeof(SqlFunctionAttribute), false);

            // We already know it exists
            if (attributes.Length > 0)
            {
                return (attributes[0] as SqlFunctionAttribute).TableDefinition;
            }
            else
            {
                throw new Exception("The table definition could not be found.");
            }
        }

        /// <summary>
        /// Creates a fully ready-to-go, copy-and-paste TSQL stored procedure definition. Note, this will only handle
        /// assemblies created by ClrAssembler, or those which adhere to its standards.
        /// </summary>
        private string CreateExtendedSproc(MethodInfo method)
        {
            StringBuilder sb = new StringBuilder(1024);
            ParameterInfo[] parms = null;
            ParameterInfo parm = null;
            int i = 0;
            parms = method.GetParameters();
            for (i = 0; i < parms.Length; i++)
            {
                parm = parms[i];
                sb.Append("@");
                sb.Append(parm.Name);
                sb.Append(" ");
                sb.Append(GetSqlTypeFromDotNetType(parm.ParameterType));
                if (i < parms.Length - 1)
                {
                    sb.AppendLine(",");
                }
                else
                {
                    sb.Append(Environment.NewLine);
                }
            }
            sb.AppendLine("AS");
            sb.Append("EXTERNAL NAME [");
            sb.Append(_assembly.GetName().Name);
            sb.Append("].[");
            sb.Append(method.DeclaringType.FullName);
            sb.Append("].[");
            sb.Append(method.Name);
            sb.AppendLine("]");
            return sb.ToString();
        }

        private string GetSqlTypeFromDotNetType(Type type)
        {
            string ret = null;

            if (type == typeof(string) || type == typeof(SqlString))
            {
                return "NVARCHAR(MAX)";
            }
            else if (type == typeof(string).MakeByRefType() || type == typeof(SqlString).MakeByRefType())
            {
                return "NVARCHAR(MAX) OUTPUT";
            }
            else if (type == typeof(Int16) || type == typeof(SqlInt16) || type == typeof(UInt16))
            {
                return "SMALLINT";
            }
            else if (type == typeof(Int32) || type == typeof(SqlInt32) || type == typeof(UInt32))
            {
                return "INT";
            }
            else if (type == typeof(Int64) || type == typeof(SqlInt64) || type == typeof(UInt64))
            {
                return "BIGINT";
            }
            else if (type == typeof(byte[]) || type == typeof(SqlBinary))
            {
                return "VARBINARY(MAX)";
            }
            else if (type == typeof(DateTime) || type == typeof(SqlDateTime))
            {
                return "DATETIME";
            }
            else if (type == typeof(Boolean) || type == typeof(SqlBoolean))
            {
                return "BIT";
            }
            else if (type == typeof(Byte) || type == typeof(SqlByte) || type == typeof(SByte))
            {
                return "TINYINT";
            }
            else if (type == typeof(Char))
            {
                return "NCHAR(1)";
            }
            else if (type == typeof(Decimal) || type == typeof(SqlDecimal))
            {
                return "DECIMAL(38,19)";
            }
            else if (type == typeof(Decimal).MakeByRefType() || type == typeof(SqlDecimal).MakeByRefType())
            {
                return "DECIMAL(38,19) OUTPUT";
            }
            else if (type == typeof(Double) || type == typeof(SqlDouble))
            {
                return "FLOAT";
            }
            else if (type == typeof(Single))
            {
                return "REAL";
            }
            else if (type == typeof(SqlMoney))
            {
                return "MONEY";
            }
            else if (type.IsByRef)
            {
                return GetSqlTypeFromDotNetType(type.GetElementType()) + " OUTPUT";
            }
            else if (IsUserDefinedType(type, out ret))
            {
                return ret;
            }
            else
            {
                // We give up
                throw new System.Exception("The parameter type '" + type.FullName + "' is not handled.");
            }
        }

        /// <summary>
        /// Determines whether the provided type is a type annotated with SqlUserDefinedTypeAttribute, and if so,
        /// outputs the type name property of the attribute to the out parameter
        /// </summary>
        private bool IsUserDefinedType(Type type, out string udtName)
        {
            object[] attributes = null;

            attributes = type.GetCustomAttributes(typeof(SqlUserDefinedTypeAttribute), true);

            if (attributes.Length > 0)
            {
                SqlUserDefinedTypeAttribute attr = attributes[0] as SqlUserDefinedTypeAttribute;

                udtName = attr.Name ?? ("dbo." + type.Name);
                // User defined types that do not specify a qualified format can be ambiguously
                // resolved to an SQLCLR-provided system type. Hence we add the dbo schema
                // See http://support.microsoft.com/kb/2416415
                return true;
            }
            udtName = null;
            return false;
        }

        private void ParseSprocsAndFunctions()
        {
            Type[] types = null;
            MethodInfo[] methodInfos = null;
            string name = null;

            types = _assembly.GetTypes();
            foreach (Type type in types)
            {
                methodInfos = type.GetMethods(BindingFlags.Static | BindingFlags.Public);
                foreach (MethodInfo method in methodInfos)
                {
                    if (method.GetCustomAttributes(typeof(SqlProcedureAttribute), false).Length > 0)
                    {
                        if (_nameType == AssemblyProcedureNameType.without_schema_name)
                        {
                            name = method.Name;
                        }
                        else
                        {
                            name = method.ReflectedType.Name + "_" + method.Name;
                        }
                        _sprocs.Add(name, CreateExtendedSproc(method));
                    }
                    else if (method.GetCustomAttributes(typeof(SqlFunctionAttribute), false).Length > 0)
                    {
                        if (_nameType == AssemblyProcedureNameType.without_schema_name)
                        {
                            name = method.Name;
                        }
                        else
                        {
                            name = method.ReflectedType.Name + "_" + method.Name;
                        }
                        _functions.Add(name, CreateExtendedFunction(method));
                    }
                }
            }
        }

        public static Dictionary<string, AssemblyInfo> ReadFromStream(Stream stream)
        {
            BinaryReader br = new BinaryReader(stream);

            int infoCount = br.ReadInt32();
            Dictionary<string, AssemblyInfo> infos = new Dictionary<string, AssemblyInfo>(infoCount);

            AssemblyInfo ai = null;
            for (int i = 0; i < infoCount; i++)
            {
                ai = new AssemblyInfo(br);
                infos.Add(ai.AssemblyName, ai);
            }
            return infos;
        }

        public void WriteToStream(BinaryWriter bw)
        {
            bw.Write(_assembly.GetName().Name + ".dll");
            bw.Write(_sprocs.Count);
            foreach (KeyValuePair<string, string> sproc in _sprocs)
            {
                bw.Write(sproc.Key);
                bw.Write(sproc.Value);
            }
            bw.Write(_functions.Count);
            foreach (KeyValuePair<string, string> function in _functions)
            {
                bw.Write(function.Key);
                bw.Write(function.Value);
            }
        }
    }
}
