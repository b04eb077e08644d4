// Stand-in for TAPI3Lib, the Windows Telephony API 3 COM library (tapi3.dll), which this machine lacks.
// Only the types and members the agent desktop (012_ixneVex/src/modTAPI.vb) calls: TAPIClass.Initialize and
// Addresses, ITCollection.Count and Item, ITAddress, ITMediaSupport.QueryMediaType, ITAddressTranslation.Locations
// and TranslateAddress, ITLocationInfo.CountryCode and CityCode, ITAddressTranslationInfo.DialableString.
// The machine has one line address that carries audio. Dialing locations are read, as Windows keeps them, from
// the registry key Software\Microsoft\Windows\CurrentVersion\Telephony\Locations (HKLM, else HKCU; under Mono
// its own registry): one subkey per location with the values Country, AreaCode, OutsideAccess,
// LongDistanceAccess, TrunkPrefix, InternationalPrefix, Flags (bit 1: tone dialing). With no location stored, one
// default location stands (country 82, area code 02, trunk prefix 0, international prefix 001, no access codes,
// tone dialing). A dialable string starts with the dial mode, T (tone) or P (pulse), as TAPI gives it.
using System;
using System.Collections.Generic;
using Microsoft.Win32;

namespace TAPI3Lib
{
    public interface ITCollection
    {
        int Count { get; }
        // 1-based, as TAPI collections are.
        object this[int Index] { get; }
    }

    public interface ITAddress
    {
    }

    public interface ITMediaSupport
    {
        bool QueryMediaType(int lMediaType);
    }

    public interface ITLocationInfo
    {
        int CountryCode { get; }
        string CityCode { get; }
    }

    public interface ITAddressTranslationInfo
    {
        string DialableString { get; }
    }

    public interface ITAddressTranslation
    {
        ITAddressTranslationInfo TranslateAddress(string pAddressToTranslate, int lCard, int lTranslateOptions);
        ITCollection Locations { get; }
    }

    public interface ITTAPI
    {
        void Initialize();
        ITCollection Addresses { get; }
    }

    public interface TAPI : ITTAPI
    {
    }

    public class TAPIClass : TAPI
    {
        public const int TAPIMEDIATYPE_AUDIO = 8;
        private Collection addresses;

        public virtual void Initialize()
        {
            List<object> list = new List<object>();
            list.Add(new Address(TAPIMEDIATYPE_AUDIO));
            addresses = new Collection(list);
        }

        public virtual ITCollection Addresses
        {
            get
            {
                if (addresses == null) throw new InvalidOperationException("TAPI is not initialized");
                return addresses;
            }
        }
    }

    internal class Collection : ITCollection
    {
        private readonly List<object> items;

        public Collection(List<object> items) { this.items = items; }

        public int Count { get { return items.Count; } }

        public object this[int Index]
        {
            get
            {
                if (Index < 1 || Index > items.Count) throw new ArgumentOutOfRangeException("Index");
                return items[Index - 1];
            }
        }
    }

    internal class Address : ITAddress, ITMediaSupport, ITAddressTranslation
    {
        private const string LocationsKey = @"Software\Microsoft\Windows\CurrentVersion\Telephony\Locations";
        private readonly int mediaTypes;

        public Address(int mediaTypes)
        {
            this.mediaTypes = mediaTypes;
        }

        public bool QueryMediaType(int lMediaType)
        {
            return (mediaTypes & lMediaType) == lMediaType && lMediaType != 0;
        }

        public ITCollection Locations
        {
            get { return new Collection(ReadLocations()); }
        }

        private static List<object> ReadLocations()
        {
            List<object> list = new List<object>();
            foreach (RegistryKey hive in new RegistryKey[] { Registry.LocalMachine, Registry.CurrentUser })
            {
                RegistryKey key = null;
                try { key = hive.OpenSubKey(LocationsKey); } catch (Exception) { }
                if (key == null) continue;
                using (key)
                {
                    string[] names = key.GetSubKeyNames();
                    Array.Sort(names, StringComparer.OrdinalIgnoreCase);
                    foreach (string sub in names)
                    {
                        using (RegistryKey loc = key.OpenSubKey(sub))
                        {
                            if (loc == null) continue;
                            list.Add(new LocationInfo(
                                Convert.ToInt32(loc.GetValue("Country", 0)),
                                Convert.ToString(loc.GetValue("AreaCode", "")),
                                Convert.ToString(loc.GetValue("OutsideAccess", "")),
                                Convert.ToString(loc.GetValue("LongDistanceAccess", "")),
                                Convert.ToString(loc.GetValue("TrunkPrefix", "0")),
                                Convert.ToString(loc.GetValue("InternationalPrefix", "001")),
                                (Convert.ToInt32(loc.GetValue("Flags", 1)) & 1) != 0));
                        }
                    }
                }
                if (list.Count > 0) return list;
            }
            list.Add(new LocationInfo(82, "02", "", "", "0", "001", true));
            return list;
        }

        // Canonical form: "+Country (Area) Number"; anything else is dialed as given.
        // Same country and area: local number; same country: trunk prefix + area (its own leading trunk digit
        // dropped) + number; other country: international prefix + country + area + number.
        // Each gets the location's outside access code (long distance access for the latter two).
        public ITAddressTranslationInfo TranslateAddress(string pAddressToTranslate, int lCard, int lTranslateOptions)
        {
            if (pAddressToTranslate == null) throw new ArgumentNullException("pAddressToTranslate");
            LocationInfo loc = (LocationInfo)ReadLocations()[0];
            string s = pAddressToTranslate.Trim();
            if (!s.StartsWith("+"))
                return new TranslationInfo(loc.DialMode + Digits(s));

            int open = s.IndexOf('('), close = s.IndexOf(')');
            string country, area, number;
            if (open > 0 && close > open)
            {
                country = Digits(s.Substring(1, open - 1));
                area = Digits(s.Substring(open + 1, close - open - 1));
                number = Digits(s.Substring(close + 1));
            }
            else
            {
                country = Digits(s.Substring(1));
                area = "";
                number = "";
            }
            int destCountry = country.Length > 0 ? int.Parse(country) : loc.CountryCode;
            string myArea = loc.CityCode.StartsWith(loc.TrunkPrefix) && loc.TrunkPrefix.Length > 0
                ? loc.CityCode.Substring(loc.TrunkPrefix.Length) : loc.CityCode;

            string dial;
            if (destCountry != loc.CountryCode)
            {
                dial = LdAccess(loc) + loc.InternationalPrefix + country + area + number;
            }
            else if (area == myArea)
            {
                dial = loc.LocalAccessCode + number;
            }
            else
            {
                dial = LdAccess(loc) + loc.TrunkPrefix + area + number;
            }
            return new TranslationInfo(loc.DialMode + dial);
        }

        private static string LdAccess(LocationInfo loc)
        {
            return loc.LongDistanceAccessCode.Length > 0 ? loc.LongDistanceAccessCode : loc.LocalAccessCode;
        }

        private static string Digits(string s)
        {
            System.Text.StringBuilder sb = new System.Text.StringBuilder();
            foreach (char c in s)
                if (char.IsDigit(c) || c == '*' || c == '#' || c == ',') sb.Append(c);
            return sb.ToString();
        }
    }

    internal class LocationInfo : ITLocationInfo
    {
        public LocationInfo(int country, string area, string local, string ld, string trunk, string intl, bool tone)
        {
            DialMode = tone ? "T" : "P";
            CountryCode = country;
            CityCode = area;
            LocalAccessCode = local;
            LongDistanceAccessCode = ld;
            TrunkPrefix = trunk;
            InternationalPrefix = intl;
        }

        public int CountryCode { get; private set; }
        public string CityCode { get; private set; }
        public string LocalAccessCode { get; private set; }
        public string LongDistanceAccessCode { get; private set; }
        public string TrunkPrefix { get; private set; }
        public string InternationalPrefix { get; private set; }
        public string DialMode { get; private set; }
    }

    internal class TranslationInfo : ITAddressTranslationInfo
    {
        public TranslationInfo(string dialable)
        {
            DialableString = dialable;
        }

        public string DialableString { get; private set; }
    }
}
