// Stand-in for the host GIS program's Geodatabase object library, which can't be had here:
// tables of rows in memory, searched with the where clauses that the plug-in writes.
using System;
using System.Collections.Generic;
using System.Globalization;
using ESRI.ArcGIS.Geometry;

namespace ESRI.ArcGIS.Geodatabase
{
    /// <summary>The exclusion builder treats type 4 as text.</summary>
    public enum esriFieldType
    {
        esriFieldTypeSmallInteger = 0,
        esriFieldTypeInteger = 1,
        esriFieldTypeSingle = 2,
        esriFieldTypeDouble = 3,
        esriFieldTypeString = 4,
        esriFieldTypeDate = 5,
        esriFieldTypeOID = 6,
        esriFieldTypeGeometry = 7,
        esriFieldTypeBlob = 8
    }

    public interface IField
    {
        string Name { get; }
        esriFieldType Type { get; }
    }

    public class Field : IField
    {
        public Field(string name, esriFieldType type) { Name = name; Type = type; }
        public string Name { get; private set; }
        public esriFieldType Type { get; private set; }
    }

    public interface IFields
    {
        int FieldCount { get; }
        IField Field(int index);
        int FindField(string name);
    }

    public class Fields : IFields
    {
        private readonly List<IField> fields = new List<IField>();

        public void AddField(IField field) { fields.Add(field); }
        public int FieldCount { get { return fields.Count; } }
        public IField Field(int index) { return fields[index]; }

        public int FindField(string name)
        {
            return fields.FindIndex(f => string.Equals(f.Name, name, StringComparison.OrdinalIgnoreCase));
        }
    }

    public interface ITableFields
    {
        int FieldCount { get; }
        IField Field(int index);
    }

    public interface IRow
    {
        IFields Fields { get; }
        object Value(int index);
    }

    public class Row : IRow
    {
        private readonly object[] values;

        public Row(IFields fields, object[] values) { Fields = fields; this.values = values; }
        public IFields Fields { get; private set; }
        public object Value(int index) { return values[index]; }
    }

    public interface ICursor
    {
        IRow NextRow();
    }

    public class Cursor : ICursor
    {
        private readonly IEnumerator<IRow> rows;

        public Cursor(IEnumerable<IRow> rows) { this.rows = rows.GetEnumerator(); }
        public IRow NextRow() { return rows.MoveNext() ? rows.Current : null; }
    }

    public interface IQueryFilter
    {
        string WhereClause { get; set; }
    }

    public interface ITable
    {
        IFields Fields { get; }
        ICursor Search(IQueryFilter queryFilter, bool recycling);
    }

    /// <summary>A table held in memory; Search returns the rows that match the filter's where clause.</summary>
    public class Table : ITable, ITableFields
    {
        private readonly Fields fields = new Fields();
        private readonly List<IRow> rows = new List<IRow>();

        public IFields Fields { get { return fields; } }
        public int FieldCount { get { return fields.FieldCount; } }
        public IField Field(int index) { return fields.Field(index); }
        public void AddField(IField field) { fields.AddField(field); }
        public void AddRow(params object[] values) { rows.Add(new Row(fields, values)); }

        /// <summary>
        /// The recycling flag is ignored, so every row handed out stays its own object, unlike the
        /// host, whose recycling cursor reuses one row object on each NextRow call.
        /// </summary>
        public ICursor Search(IQueryFilter queryFilter, bool recycling)
        {
            string clause = queryFilter == null ? null : queryFilter.WhereClause;
            if (string.IsNullOrEmpty(clause))
                return new Cursor(rows);
            WhereClause where = new WhereClause(clause);
            return new Cursor(rows.FindAll(where.Matches));
        }
    }

    public interface IFeatureClass : ITable
    {
        esriGeometryType ShapeType { get; }
    }

    public class FeatureClass : Table, IFeatureClass
    {
        public FeatureClass(esriGeometryType shapeType) { ShapeType = shapeType; }
        public esriGeometryType ShapeType { get; private set; }
    }

    /// <summary>
    /// Where clauses of the form FIELD op value, joined by OR; op is one of &lt; &lt;= = &gt;= &gt; &lt;&gt;
    /// and text values stand in single quotes, with '' for a quote. Anything else throws.
    /// </summary>
    public class WhereClause
    {
        private class Term
        {
            public string Field, Op;
            public object Value;
        }

        private readonly List<Term> terms = new List<Term>();

        public WhereClause(string clause)
        {
            int pos = 0;
            while (true)
            {
                Term term = new Term();
                term.Field = ReadWord(clause, ref pos);
                term.Op = ReadOperator(clause, ref pos);
                term.Value = ReadValue(clause, ref pos);
                terms.Add(term);
                SkipSpaces(clause, ref pos);
                if (pos == clause.Length)
                    break;
                if (!string.Equals(ReadWord(clause, ref pos), "OR", StringComparison.OrdinalIgnoreCase))
                    throw new FormatException("Expected OR at " + pos + " in: " + clause);
            }
        }

        public bool Matches(IRow row)
        {
            foreach (Term term in terms)
            {
                int index = row.Fields.FindField(term.Field);
                if (index < 0)
                    throw new ArgumentException("No field " + term.Field);
                object value = row.Value(index);
                if (value == null || value is DBNull)
                    continue;
                int order = term.Value is string
                    ? string.CompareOrdinal(Convert.ToString(value, CultureInfo.InvariantCulture), (string)term.Value)
                    : Convert.ToDouble(value, CultureInfo.InvariantCulture).CompareTo((double)term.Value);
                if (Holds(term.Op, order))
                    return true;
            }
            return false;
        }

        private static bool Holds(string op, int order)
        {
            switch (op)
            {
                case "<": return order < 0;
                case "<=": return order <= 0;
                case "=": return order == 0;
                case ">=": return order >= 0;
                case ">": return order > 0;
                default: return order != 0;
            }
        }

        private static void SkipSpaces(string s, ref int pos)
        {
            while (pos < s.Length && char.IsWhiteSpace(s[pos])) pos++;
        }

        private static string ReadWord(string s, ref int pos)
        {
            SkipSpaces(s, ref pos);
            int start = pos;
            while (pos < s.Length && (char.IsLetterOrDigit(s[pos]) || s[pos] == '_')) pos++;
            if (pos == start)
                throw new FormatException("Expected a field name at " + pos + " in: " + s);
            return s.Substring(start, pos - start);
        }

        private static string ReadOperator(string s, ref int pos)
        {
            SkipSpaces(s, ref pos);
            foreach (string op in new[] { "<=", ">=", "<>", "<", ">", "=" })
            {
                if (string.CompareOrdinal(s, pos, op, 0, op.Length) == 0)
                {
                    pos += op.Length;
                    return op;
                }
            }
            throw new FormatException("Expected an operator at " + pos + " in: " + s);
        }

        private static object ReadValue(string s, ref int pos)
        {
            SkipSpaces(s, ref pos);
            if (pos < s.Length && s[pos] == '\'')
            {
                System.Text.StringBuilder text = new System.Text.StringBuilder();
                pos++;
                while (true)
                {
                    if (pos >= s.Length)
                        throw new FormatException("Unclosed quote in: " + s);
                    if (s[pos] == '\'')
                    {
                        if (pos + 1 < s.Length && s[pos + 1] == '\'') { text.Append('\''); pos += 2; continue; }
                        pos++;
                        return text.ToString();
                    }
                    text.Append(s[pos++]);
                }
            }
            int start = pos;
            while (pos < s.Length && !char.IsWhiteSpace(s[pos])) pos++;
            return double.Parse(s.Substring(start, pos - start), NumberStyles.Float, CultureInfo.InvariantCulture);
        }
    }

    public interface ISelectionSet
    {
    }

    public interface IRelationshipClass
    {
    }

    public interface IVersion
    {
    }

    public interface IVersionedWorkspace
    {
    }
}
