// Stand-in for the central SOAP 1.1 services (Inscripcion, Vigencia, RecepcionEstadistico,
// BeldetorSyncSmartClient). This file reads the message contract -- operation names, SOAPAction,
// request/response namespaces, parameter and carried types -- from the SOAP client classes that the
// unit's IxdeVio.Web.Service assembly holds, so that the serializers here read and write exactly
// the XML those clients write and read.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Web.Services.Protocols;
using System.Xml.Serialization;

namespace CentralServices
{
    /// <summary>One web method of one service, with the serializers of its request and response.</summary>
    public class Operation
    {
        public string Service;
        public string Name;
        public string Action;
        public MethodInfo Method;
        public XmlSerializer Request;
        public XmlSerializer Response;
        public bool HasHeader;
        public Type[] InTypes;
        public Type ReturnType;
    }

    public static class Contract
    {
        /// <summary>Operations by service (client class name, lower case) and method name.</summary>
        public static Dictionary<string, Dictionary<string, Operation>> Services = new Dictionary<string, Dictionary<string, Operation>>();
        /// <summary>Operations by SOAPAction, for a path that names no service.</summary>
        public static Dictionary<string, Operation> ByAction = new Dictionary<string, Operation>();

        public static void Load(Assembly asm)
        {
            Type[] types;
            try { types = asm.GetTypes(); }
            catch (ReflectionTypeLoadException ex) { types = ex.Types.Where(t => t != null).ToArray(); }

            foreach (Type client in types.Where(t => typeof(SoapHttpClientProtocol).IsAssignableFrom(t) && !t.IsAbstract))
            {
                var ops = new Dictionary<string, Operation>();
                foreach (MethodInfo m in client.GetMethods(BindingFlags.Public | BindingFlags.Instance | BindingFlags.DeclaredOnly))
                {
                    var sdm = (SoapDocumentMethodAttribute)m.GetCustomAttributes(typeof(SoapDocumentMethodAttribute), false).FirstOrDefault();
                    if (sdm == null) continue;
                    Operation op = Build(client, m, sdm);
                    ops[op.Name] = op;
                    ByAction[op.Action] = op;
                }
                Services[client.Name.ToLowerInvariant()] = ops;
            }
        }

        private static Operation Build(Type client, MethodInfo m, SoapDocumentMethodAttribute sdm)
        {
            var importer = new XmlReflectionImporter();
            importer.IncludeTypes(client);
            importer.IncludeTypes(m);

            var ins = new List<XmlReflectionMember>();
            var outs = new List<XmlReflectionMember>();
            if (m.ReturnType != typeof(void))
                outs.Add(new XmlReflectionMember { MemberName = m.Name + "Result", MemberType = m.ReturnType, XmlAttributes = new XmlAttributes(m.ReturnTypeCustomAttributes) });
            foreach (ParameterInfo p in m.GetParameters())
            {
                Type t = p.ParameterType.IsByRef ? p.ParameterType.GetElementType() : p.ParameterType;
                var member = new XmlReflectionMember { MemberName = p.Name, MemberType = t, XmlAttributes = new XmlAttributes(p) };
                if (!p.IsOut) ins.Add(member);
                if (p.IsOut || p.ParameterType.IsByRef) outs.Add(new XmlReflectionMember { MemberName = p.Name, MemberType = t, XmlAttributes = new XmlAttributes(p) });
            }

            string reqNs = Or(sdm.RequestNamespace, "http://tempuri.org/");
            string respNs = Or(sdm.ResponseNamespace, reqNs);
            XmlMembersMapping req = importer.ImportMembersMapping(Or(sdm.RequestElementName, m.Name), reqNs, ins.ToArray(), true);
            XmlMembersMapping resp = importer.ImportMembersMapping(Or(sdm.ResponseElementName, m.Name + "Response"), respNs, outs.ToArray(), true);
            
            return new Operation
            {
                Service = client.Name,
                Name = m.Name,
                Action = sdm.Action,
                Method = m,
                Request = XmlSerializer.FromMappings(new XmlMapping[] { req })[0],
                Response = XmlSerializer.FromMappings(new XmlMapping[] { resp })[0],
                HasHeader = m.GetCustomAttributes(typeof(SoapHeaderAttribute), false).Length > 0,
                InTypes = ins.Select(x => x.MemberType).ToArray(),
                ReturnType = m.ReturnType,
            };
        }

        private static string Or(string value, string otherwise) { return string.IsNullOrEmpty(value) ? otherwise : value; }

        /// <summary>The operation a request names: by the service in the path, else by SOAPAction alone.</summary>
        public static Operation Find(string path, string action)
        {
            action = (action ?? "").Trim('"');
            string last = path.TrimEnd('/');
            last = last.Substring(last.LastIndexOf('/') + 1);
            int dot = last.IndexOf('.');
            if (dot >= 0) last = last.Substring(0, dot);
            Dictionary<string, Operation> ops;
            if (Services.TryGetValue(last.ToLowerInvariant(), out ops))
            {
                Operation op = ops.Values.FirstOrDefault(o => o.Action == action);
                if (op == null) op = ops.Values.FirstOrDefault(o => action.EndsWith("/" + o.Name));
                if (op != null) return op;
            }
            Operation any;
            ByAction.TryGetValue(action, out any);
            return any;
        }
    }
}
