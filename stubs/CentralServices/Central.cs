// Stand-in for the central services' own logic: each web method the unit calls, answered from what
// the store holds (the unit registrations and rooms, insured persons' rights records, online
// requests, and everything units have sent). Mail is queued in the store, never sent.
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Linq;
using System.Web.Script.Serialization;

namespace CentralServices
{
    public class Central
    {
        private readonly Store store;
        private readonly JavaScriptSerializer json = new JavaScriptSerializer { MaxJsonLength = int.MaxValue };

        public Central(Store store) { this.store = store; }

        /// <summary>A caller is authorized when central holds its unit.</summary>
        public bool Autorizada(Unidad u) { return UnidadRow(u.Delegacion, u.NumUnidad) != null; }

        private DataRow UnidadRow(string delegacion, string numUnidad)
        {
            return store.Rows("Unidad").FirstOrDefault(r => Store.Get(r, "CveDelegacion") == delegacion && Store.Get(r, "CveNumeroUnidad") == numUnidad);
        }

        private static bool DeUnidad(DataRow r, Unidad u)
        {
            return Store.Get(r, "CveDelegacion") == u.Delegacion && Store.Get(r, "CveNumeroUnidad") == u.NumUnidad;
        }

        /// <summary>The object's members plus the keys of the unit that sent it.</summary>
        private static Dictionary<string, string> Fila(object o, Unidad u)
        {
            Dictionary<string, string> d = Store.Flatten(o);
            if (u != null)
            {
                d["CveDelegacion"] = u.Delegacion;
                d["CveNumeroUnidad"] = u.NumUnidad;
            }
            return d;
        }

        public object[] Invoke(Operation op, object[] a, Unidad u)
        {
            object[] result = Run(op, a, u);
            store.Save();
            return result;
        }

        private object[] Run(Operation op, object[] a, Unidad u)
        {
            switch (op.Name)
            {
                case "TiempoServidor": return new object[] { DateTime.Now };
                case "PruebaServicios": return new object[] { "OK" };

                // ---- Inscripcion ----
                case "RecibirDisponibilidadSalas":
                    foreach (object s in (Array)a[0])
                    {
                        Dictionary<string, string> f = Fila(s, u);
                        Quitar("DisponibilidadSalas", r => DeUnidad(r, u) && Store.Get(r, "CveNumeroSala") == f["CveNumeroSala"] && Store.Get(r, "MesInfo") == Store.MemberText(s, "MesInfo"));
                        store.Add("DisponibilidadSalas", f);
                    }
                    return new object[0];
                case "SalasDisponibilidadLugares":
                    foreach (object s in (Array)a[0])
                    {
                        Dictionary<string, string> f = Fila(s, u);
                        Quitar("SalasLugares", r => DeUnidad(r, u) && Store.Get(r, "sCveNumeroSala") == Store.MemberText(s, "sCveNumeroSala"));
                        store.Add("SalasLugares", f);
                    }
                    return new object[] { true };
                case "RecibeBajaUnidad":
                    {
                        var f = new Dictionary<string, string> { { "CveDelegacion", u.Delegacion }, { "CveNumeroUnidad", u.NumUnidad }, { "CveEsquema", u.Esquema }, { "CveLocalidad", u.Localidad } };
                        string[] partes = { "baja", "nino", "sala", "asegurado", "empresa" };
                        for (int i = 0; i < partes.Length; i++)
                            foreach (var kv in Store.Flatten(a[i])) f[partes[i] + "." + kv.Key] = kv.Value;
                        store.AddOnce("BajasUnidad", f);
                        return new object[] { true };
                    }
                case "DescargaSolicitudes":
                    {
                        Type t = op.ReturnType.GetElementType();
                        var sols = store.Rows("Solicitud").Where(r => DeUnidad(r, u) && Store.Get(r, "Descargada") != "true")
                            .Select(r => Store.ToObject(r, t)).ToArray();
                        return new object[] { Arreglo(t, sols) };
                    }
                case "ConfirmaSolicitudDescargada":
                    foreach (object s in (Array)a[0])
                        foreach (DataRow r in store.Rows("Solicitud").Where(r => DeUnidad(r, u) && Store.Get(r, "sFolioInternet") == Store.MemberText(s, "sFolioInternet")))
                            store.Set(r, "Descargada", "true");
                    return new object[] { true };
                case "ObtenerSolicitudesNino":
                    {
                        Type t = op.ReturnType.GetElementType();
                        var sols = store.Rows("Solicitud").Where(r => Store.Get(r, "Menor.sCURPNino") == (string)a[0])
                            .Select(r => ConUnidad(Store.ToObject(r, t), r)).ToArray();
                        return new object[] { Arreglo(t, sols) };
                    }
                case "ObtenerSolicitudesNinoBajas":
                    {
                        Type t = op.ReturnType.GetElementType();
                        var sols = new List<object>();
                        foreach (DataRow r in store.Rows("BajasUnidad").Where(r => Store.Get(r, "baja.sCURPNino") == (string)a[0] || Store.Get(r, "nino.sCURPNino") == (string)a[0]))
                        {
                            object s = Activator.CreateInstance(t);
                            Store.SetMember(s, "sCURPNino", a[0]);
                            Store.SetMember(s, "dFechaBaja", Store.Get(r, "baja.dFechaBaja"));
                            Store.SetMember(s, "sCveTipoBaja", Store.Get(r, "baja.sCveTipoBaja"));
                            sols.Add(ConUnidad(s, r));
                        }
                        return new object[] { Arreglo(t, sols.ToArray()) };
                    }
                case "ReubicacionMenorInscrito":
                    // The child is enrolled (sent by a unit's sync and not withdrawn) at another unit.
                    return new object[] { store.Rows("SyncNinos").Any(r => Store.Get(r, "sCURPNino") == (string)a[0] && !DeUnidad(r, u)
                        && !store.Rows("BajasUnidad").Any(b => Store.Get(b, "baja.sCURPNino") == (string)a[0] && Store.Get(b, "CveNumeroUnidad") == Store.Get(r, "CveNumeroUnidad"))) };
                case "ReubicacionDerivadoQueja":
                    return new object[] { store.Rows("Queja").Any(r => Store.Get(r, "CURPNino") == (string)a[0]) };
                case "ReubicacionSolicitudTramite":
                    // An online request for the child is in process (status 2 "en trámite") at another unit.
                    return new object[] { store.Rows("Solicitud").Any(r => Store.Get(r, "Menor.sCURPNino") == (string)a[0] && Store.Get(r, "iCveEstatus") == "2" && !DeUnidad(r, u)) };
                case "ConsultaBecario":
                    {
                        string matricula = Store.MemberText(a[1], "sMatricula");
                        DataRow b = store.Rows("Becario").FirstOrDefault(r => Store.Get(r, "Matricula") == matricula);
                        return new object[] { b != null, b == null ? "" : Store.Get(b, "NSS"), b != null };
                    }
                case "EnviaCorreoSolicitudTramiteInscripcion":
                    Correo(u, Convert.ToInt16(a[0]), Store.MemberText(Store.Member(a[1], "Asegurado"), "sCorreoElectronico"), json.Serialize(Store.Flatten(a[1])));
                    return new object[] { true };
                case "EnviaCorreoLiberaEspacioSala":
                    foreach (object s in (Array)a[0])
                        Correo(u, 0, Store.MemberText(Store.Member(s, "Asegurado"), "sCorreoElectronico"), json.Serialize(Store.Flatten(s)));
                    return new object[] { true };
                case "RegistrarEnvioCorreoBitacora":
                    {
                        Dictionary<string, string> f = Store.Flatten(a[0]);
                        f["iId"] = (store.Rows("Correo").Count() + 1).ToString();
                        f["Estatus"] = "EN COLA";
                        store.Add("Correo", f);
                        return new object[] { true };
                    }

                // ---- Vigencia ----
                case "ConsultarVigencia":
                case "ConsultarVigenciaNSS":
                    return new object[] { Vigencia(op, a[0]) };
                case "ActualizarCierre":
                    {
                        Dictionary<string, string> f = Fila(a[0], u);
                        Quitar("Cierre", r => DeUnidad(r, u) && Store.Get(r, "Periodo") == f["Periodo"] && Store.Get(r, "Mes") == f["Mes"] && Store.Get(r, "Anio") == f["Anio"]);
                        store.Add("Cierre", f);
                        return new object[0];
                    }
                case "ObtnerFechaInicioReporte":
                    {
                        DateTime ultimo = store.Rows("Cierre").Where(r => DeUnidad(r, u) && Store.Get(r, "Cerrado") == "true")
                            .Select(r => (DateTime)Store.Parse(Store.Get(r, "FechaFin"), typeof(DateTime))).DefaultIfEmpty(DateTime.MinValue).Max();
                        return new object[] { ultimo == DateTime.MinValue ? new DateTime(DateTime.Today.Year, DateTime.Today.Month, 1) : ultimo.Date.AddDays(1) };
                    }

                // ---- RecepcionEstadistico ----
                case "ValidaCertificado":
                    {
                        var p = json.Deserialize<Dictionary<string, object>>((string)a[0]);
                        string rfc = p.ContainsKey("idUsuario") ? Convert.ToString(p["idUsuario"]) : "";
                        string cer = p.ContainsKey("certificado") ? Convert.ToString(p["certificado"]) : "";
                        DataRow c = store.Rows("Certificado").FirstOrDefault(r => Store.Get(r, "RFC") == rfc && (string.IsNullOrEmpty(Store.Get(r, "Contenido")) || Store.Get(r, "Contenido") == cer));
                        return new object[] { json.Serialize(new Dictionary<string, string> { { "estado", c == null ? "NO REGISTRADO" : Store.Get(c, "Estado") } }) };
                    }
                case "ObtieneIdProceso":
                    {
                        int n = store.Rows("Proceso").Count() + 1;
                        var f = new Dictionary<string, string>
                        {
                            { "IdProceso", Guid.NewGuid().ToString() }, { "Folio", u.Delegacion + u.NumUnidad + DateTime.Now.ToString("yyyyMMdd") + n.ToString("0000") },
                            { "CveDelegacion", u.Delegacion }, { "CveNumeroUnidad", u.NumUnidad },
                            { "Mes", Store.Text(a[0]) }, { "Anio", Store.Text(a[1]) }, { "Suspension", Store.Text(a[2]) }, { "PorLineaCaptura", Store.Text(a[3]) },
                            { "Estado", "ABIERTO" }, { "Inicio", Store.Text(DateTime.Now) },
                        };
                        store.Add("Proceso", f);
                        object conf = Activator.CreateInstance(op.ReturnType);
                        Store.SetMember(conf, "IdProceso", f["IdProceso"]);
                        Store.SetMember(conf, "Folio", f["Folio"]);
                        return new object[] { conf };
                    }
                case "RecibirReporteEstadistico":
                case "RecibirReporteListaAsistencia":
                case "RecibirReporteIndicadorPersonal":
                    {
                        ProcesoAbierto((string)a[1], u);
                        string tabla = op.Name.Substring("RecibirReporte".Length);
                        foreach (object s in (Array)a[0] ?? new object[0])
                        {
                            Dictionary<string, string> f = Fila(s, u);
                            f["IdProceso"] = (string)a[1];
                            store.Add(tabla, f);
                        }
                        return new object[0];
                    }
                case "TerminarProceso":
                    store.Set(ProcesoAbierto((string)a[0], u), "Estado", "TERMINADO");
                    return new object[0];
                case "CancelaProceso":
                    {
                        DataRow p = ProcesoAbierto((string)a[0], u);
                        store.Set(p, "Estado", "CANCELADO");
                        store.Set(p, "Motivo", (string)a[1]);
                        return new object[0];
                    }

                // ---- BeldetorSyncSmartClient ----
                case "DataUnidad":
                    return new object[] { DatosUnidad(u.Delegacion, u.NumUnidad, "Unidad") };
                case "ConfiguracionInicial":
                    {
                        string usuario = Store.MemberText(a[0], "ConfigIU"), clave = Store.MemberText(a[0], "ConfigP");
                        DataRow usr = store.Rows("UsuarioUnidad").FirstOrDefault(r => Store.Get(r, "Usuario") == usuario && Store.Get(r, "Contrasena") == clave);
                        if (usr == null) return new object[] { new DataSet("ConfiguracionInicial") };
                        return new object[] { DatosUnidad(Store.Get(usr, "CveDelegacion"), Store.Get(usr, "CveNumeroUnidad"), "unidad") };
                    }
                case "SyncCentralAUnidad":
                    {
                        int version = 0;
                        int.TryParse(Store.MemberText(a[0], "NumVersionCliente"), out version);
                        Type datosT = op.ReturnType;
                        Type regT = datosT.GetProperty("Registro").PropertyType.GetElementType();
                        var regs = store.Rows("ComandoUnidad")
                            .Where(r => DeUnidad(r, u) && int.Parse(Store.Get(r, "Version")) > version)
                            .OrderBy(r => int.Parse(Store.Get(r, "Version")))
                            .Select(r =>
                            {
                                object reg = Activator.CreateInstance(regT);
                                Store.SetMember(reg, "Comando", Store.Get(r, "Comando"));
                                Store.SetMember(reg, "Version", Store.Get(r, "Version"));
                                return reg;
                            }).ToArray();
                        object datos = Activator.CreateInstance(datosT);
                        Store.SetMember(datos, "Registro", Arreglo(regT, regs));
                        return new object[] { datos };
                    }
                case "SyncUnidadACentral":
                    {
                        // The unit's changes (Comando, Version) kept under one central log entry per call:
                        // IdBitacoraCentral numbers the entries of all units, IdBitacoraLocal those of this unit.
                        string idCentral = (store.Rows("BitacoraSyncUnidad").Count() + 1).ToString();
                        int idLocal = store.Rows("BitacoraSyncUnidad").Count(r => DeUnidad(r, u)) + 1;
                        Array regs = (Array)Store.Member(a[0], "Registro") ?? new object[0];
                        foreach (object reg in regs)
                        {
                            Dictionary<string, string> f = Fila(reg, u);
                            f["IdBitacoraCentral"] = idCentral;
                            store.Add("SyncUnidadACentral", f);
                        }
                        store.Add("BitacoraSyncUnidad", new Dictionary<string, string> { { "CveDelegacion", u.Delegacion }, { "CveNumeroUnidad", u.NumUnidad },
                            { "IdBitacoraCentral", idCentral }, { "IdBitacoraLocal", idLocal.ToString() }, { "Registros", regs.Length.ToString() }, { "Fecha", Store.Text(DateTime.Now) } });
                        object res = Activator.CreateInstance(op.ReturnType);
                        Store.SetMember(res, "IdBitacoraLocal", idLocal);
                        Store.SetMember(res, "IdBitacoraCentral", idCentral);
                        return new object[] { res };
                    }
                case "InsertaRegistroSync":
                    foreach (object c in (Array)a[0])
                    {
                        string tabla = Store.MemberText(c, "NombreTable") ?? "";
                        string guardada = store.TableNames.FirstOrDefault(n => Nombre(n) == Nombre(tabla));
                        int enCentral = guardada == null ? 0 : store.Rows(guardada).Count(r => DeUnidad(r, u));
                        Store.SetMember(c, "NumeroRegistrosCentral", enCentral);
                        Store.SetMember(c, "Estatus", enCentral == (int)Store.Member(c, "NumeroRegistros"));
                        Store.SetMember(c, "bEjecutado", true);
                        store.Add("ConteoTablas", Fila(c, u));
                    }
                    return new object[] { a[0] };
            }

            // The typed Sync* methods: keep the rows the unit sends and return them flagged as done.
            if (op.Name.StartsWith("Sync") && op.InTypes.Length == 1 && op.InTypes[0].IsArray && op.InTypes[0] == op.ReturnType && op.ReturnType != typeof(string[]))
            {
                string tabla = op.Name;
                foreach (object s in (Array)a[0] ?? new object[0])
                {
                    Store.SetMember(s, "bEjecutado", true);
                    Store.SetMember(s, "sMensaje", "");
                    store.AddOnce(tabla, Fila(s, u));
                }
                return new object[] { a[0] };
            }

            // The JSON Sync* methods: string[] of the unit's DTOs, kept and returned flagged as done.
            if (op.Name.StartsWith("Sync") && op.ReturnType == typeof(string[]) && op.InTypes.Length == 1 && op.InTypes[0] == typeof(string[]))
            {
                string tabla = op.Name;
                var salida = new List<string>();
                foreach (string s in (string[])a[0] ?? new string[0])
                {
                    var d = json.DeserializeObject(s) as Dictionary<string, object>;
                    if (d == null) { salida.Add(s); continue; }
                    if (d.ContainsKey("bEjecutado")) d["bEjecutado"] = true;
                    if (d.ContainsKey("sMensaje")) d["sMensaje"] = "";
                    var f = d.ToDictionary(kv => kv.Key, kv => kv.Value is string || kv.Value == null ? (string)kv.Value
                        : kv.Value is Dictionary<string, object> || kv.Value is object[] ? json.Serialize(kv.Value) : Store.Text(kv.Value));
                    f["CveDelegacion_Origen"] = u.Delegacion;
                    f["CveNumeroUnidad_Origen"] = u.NumUnidad;
                    store.AddOnce(tabla, f);
                    // A new account of the unit's staff is also a user central accepts for the unit.
                    if (op.Name == "SyncCrearCuenta" && f.ContainsKey("Usuario") && f.ContainsKey("Contrasena"))
                        store.AddOnce("UsuarioUnidad", new Dictionary<string, string> { { "Usuario", f["Usuario"] }, { "Contrasena", f["Contrasena"] }, { "CveDelegacion", u.Delegacion }, { "CveNumeroUnidad", u.NumUnidad } });
                    salida.Add(json.Serialize(d));
                }
                return new object[] { salida.ToArray() };
            }

            throw new CentralFault("El servicio central no atiende " + op.Service + "." + op.Name + ".");
        }

        /// <summary>A table name as the unit's and central's names of it share it: "tbl_Nino" and "SyncNinos" give "nino".</summary>
        private static string Nombre(string tabla)
        {
            string n = tabla.ToLowerInvariant();
            if (n.StartsWith("tbl_")) n = n.Substring(4);
            if (n.StartsWith("sync")) n = n.Substring(4);
            return n.TrimEnd('s');
        }

        private void Quitar(string tabla, Func<DataRow, bool> cual)
        {
            foreach (DataRow r in store.Rows(tabla).Where(cual)) r.Table.Rows.Remove(r);
        }

        private static Array Arreglo(Type t, object[] items)
        {
            Array arr = Array.CreateInstance(t, items.Length);
            Array.Copy(items, arr, items.Length);
            return arr;
        }

        /// <summary>Fills the request's UnidadDto from the unit central holds for the row.</summary>
        private object ConUnidad(object sol, DataRow r)
        {
            var prop = sol.GetType().GetProperty("UnidadDto");
            DataRow un = UnidadRow(Store.Get(r, "CveDelegacion"), Store.Get(r, "CveNumeroUnidad"));
            if (prop == null || un == null) return sol;
            object dto = Activator.CreateInstance(prop.PropertyType);
            foreach (DataColumn c in un.Table.Columns)
                if (un[c] != DBNull.Value) Store.SetMember(dto, "s" + c.ColumnName, Store.Get(un, c.ColumnName));
            prop.SetValue(sol, dto, null);
            return sol;
        }

        private void Correo(Unidad u, short tipo, string destinatario, string contenido)
        {
            store.Add("Correo", new Dictionary<string, string>
            {
                { "iId", (store.Rows("Correo").Count() + 1).ToString() },
                { "cCveDelegacion", u.Delegacion }, { "cCveNumeroUnidad", u.NumUnidad }, { "cCveEsquema", u.Esquema }, { "cCveLocalidad", u.Localidad },
                { "iIdEnvioCorreoCatTipoCorreo", tipo.ToString() }, { "cDestinatario", destinatario }, { "dFechaRecepcion", Store.Text(DateTime.Now) },
                { "cJson", contenido }, { "Estatus", "EN COLA" },
            });
        }

        private DataRow ProcesoAbierto(string idProceso, Unidad u)
        {
            DataRow p = store.Rows("Proceso").FirstOrDefault(r => Store.Get(r, "IdProceso") == idProceso && DeUnidad(r, u));
            if (p == null) throw new CentralFault("El proceso " + idProceso + " no existe.");
            if (Store.Get(p, "Estado") != "ABIERTO") throw new CentralFault("El proceso " + idProceso + " ya está " + Store.Get(p, "Estado") + ".");
            return p;
        }

        /// <summary>
        /// Rights validity of the insured person, from central's records: 0 current (movement date =
        /// registration), 2 withdrawn (movement date = withdrawal), 3 without rights, 3333 NSS unknown.
        /// </summary>
        private object Vigencia(Operation op, object asegurado)
        {
            object res = Activator.CreateInstance(op.ReturnType);
            string nss = (Store.MemberText(asegurado, "NSS") ?? "").Trim();
            DataRow r = store.Rows("Asegurado").FirstOrDefault(x => Store.Get(x, "NSS") == nss);
            store.Add("ConsultaVigencia", new Dictionary<string, string> { { "NSS", nss }, { "Fecha", Store.Text(DateTime.Now) }, { "Metodo", op.Name } });
            if (r == null)
            {
                Store.SetMember(res, "TipoMovimiento", 3333);
                return res;
            }
            string baja = Store.Get(r, "FechaBaja");
            int tipo;
            string fecha;
            if (!string.IsNullOrEmpty(baja) && DateTime.Parse(baja, CultureInfo.InvariantCulture) <= DateTime.Today)
            {
                tipo = 2;
                fecha = baja;
            }
            else if (Store.Get(r, "ConDerecho") == "false")
            {
                tipo = 3;
                fecha = Store.Get(r, "FechaAlta");
            }
            else
            {
                tipo = 0;
                fecha = Store.Get(r, "FechaAlta");
            }
            Store.SetMember(res, "TipoMovimiento", tipo);
            Store.SetMember(res, "FechaMovimiento", fecha == null ? null : DateTime.Parse(fecha, CultureInfo.InvariantCulture).ToString("yyyy-MM-dd"));
            Store.SetMember(res, "Nombre", Store.Get(r, "Nombre"));
            Store.SetMember(res, "Delegacion", Store.Get(r, "Delegacion"));
            Store.SetMember(res, "RegPatronal", Store.Get(r, "RegPatronal"));
            return res;
        }

        // The unit columns the unit reads (AldeVan DataSync.AsignaValoresUnidad, DBConfConfigurarBdCmd).
        private static readonly string[] ColumnasUnidad = { "CveNumeroUnidad", "CveDelegacion", "CveLocalidad", "CveEsquema", "Nombre", "CvePresupuestal",
            "Capacidad", "CveSubdelegacion", "Directora", "TelefonoD1", "Extension", "CorreoElectronico", "Calle", "NumeroExterior", "NumeroInterior",
            "Colonia", "CodigoPostal", "UltimaSalaAse", "UltimaSalaDRARONO", "FechaFinCiclo", "Cuota", "RFC", "DomicilioFiscal", "DescLocalidad",
            "FechaInicio", "CvePREI", "HoraEntrada", "HoraSalida", "cRegistroPatronal", "IncorporacionSEP", "RegistroSEP", "iCveEstatus",
            "dCierreDefinitivo", "Turnos" };
        private static readonly string[] ColumnasSala = { "CveNumeroSala", "CveNumeroUnidad", "CveDelegacion", "Capacidad" };
        private static readonly string[] Enteros = { "Capacidad", "Turnos", "iCveEstatus" };
        private static readonly string[] Fechas = { "FechaFinCiclo", "FechaInicio", "HoraEntrada", "HoraSalida", "dCierreDefinitivo" };

        /// <summary>The unit's registration and its rooms, as the DataSet the unit reads (tables unidadTabla and "Salas").</summary>
        private DataSet DatosUnidad(string delegacion, string numUnidad, string unidadTabla)
        {
            var ds = new DataSet("DatosUnidad");
            DataRow un = UnidadRow(delegacion, numUnidad);
            if (un == null) return ds;
            ds.Tables.Add(Copia(new[] { un }, unidadTabla, ColumnasUnidad));
            ds.Tables.Add(Copia(store.Rows("Salas").Where(r => Store.Get(r, "CveDelegacion") == delegacion && Store.Get(r, "CveNumeroUnidad") == numUnidad), "Salas", ColumnasSala));
            return ds;
        }

        private static DataTable Copia(IEnumerable<DataRow> rows, string nombre, string[] columnas)
        {
            var t = new DataTable(nombre);
            foreach (string c in columnas)
            {
                Type tipo = Enteros.Contains(c) ? typeof(int) : Fechas.Contains(c) ? typeof(DateTime) : c == "Cuota" ? typeof(decimal) : typeof(string);
                DataColumn col = t.Columns.Add(c, tipo);
                if (tipo == typeof(DateTime)) col.DateTimeMode = DataSetDateTime.Unspecified;
            }
            foreach (DataRow r in rows)
            {
                DataRow n = t.NewRow();
                foreach (DataColumn c in t.Columns)
                    n[c] = Store.Get(r, c.ColumnName) == null ? DBNull.Value : Store.Parse(Store.Get(r, c.ColumnName), c.DataType);
                t.Rows.Add(n);
            }
            return t;
        }
    }
}
