/*
 * Builds and runs the validation rules for one property of T. PropertySpecification is the fluent
 * front end, and each of its calls forwards to a PropertySpecificationHandler, which owns the rule
 * list. The handler keeps a stack of open composite rules: while the stack is not empty, new
 * rules, messages and codes go to its top; otherwise they go to the top-level list. Then opens a
 * nesting level around the last rule added, and its matching finish call closes it. Validate reads
 * the property value once and checks it against every top-level rule.
 */
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using Foundation.Specification.Interfaces;
using Foundation.Specification.RuleEngine;
using Foundation.Specification.Summaries;
using Foundation.Specification.Metadata;
using System;
using Foundation.Specification.RuleEngine.ConcreteRules;

namespace Foundation.Specification
{
	internal class PropertySpecification<T, TReturn> : IPropertySpecification<T, TReturn>
	{
		private readonly PropertySpecificationHandler<T, TReturn> _specificationHandler;
		/// <summary>
		/// Only Nullable and NullableOrDefault read this flag, and both reset it to true. Not flips
		/// it, so Not.Not cancels out.
		/// </summary>
		private bool _nextBool = true;

		public PropertySpecification(PropertySpecificationHandler<T, TReturn> specificationHandler)
		{
			_specificationHandler = specificationHandler;
		}

		public IPropertySpecification<T, TReturn> Not
		{
			get
			{
				_nextBool = !_nextBool;
				return this;
			}
		}

		public IPropertySpecification<T, TReturn> Nullable()
		{
			// A negated nullable check also marks the property required before the rule is added
			// with the inverted flag.
			if(!_nextBool) Required();

			var rule = new NullableRule<T, TReturn>(_nextBool);
			_specificationHandler.AddRule(rule);
			_nextBool = true;
			return this;
		}

		public IPropertySpecification<T, TReturn> NullableOrDefault()
		{
			if (!_nextBool) Required();
			
			var rule = new NullableOrDefaultRule<T, TReturn>(_nextBool);
			_specificationHandler.AddRule(rule);
			_nextBool = true;
			return this;
		}

		public IPropertySpecification<T, TReturn> WithMessage(string messageFormat)
		{
			// The message goes to the innermost open composite or, if none is open, to the last
			// top-level rule; with no rule added yet, Last() throws InvalidOperationException.
			_specificationHandler.SpecificyCustomMessage(messageFormat);
			return this;
		}

		public IPropertySpecification<T, TReturn> WithCode(string code)
		{
			_specificationHandler.SpecificyCustomCode(code);
			return this;
		}

		public IPropertySpecification<T, TReturn> Then(Action<IPropertySpecification<T, TReturn>> innerRules)
		{
			// Rules added inside innerRules become children of a composite wrapped around the most
			// recently added rule; after it returns, later rules go back to the outer level.
			_specificationHandler.PrepareCompositeRule();
			innerRules(this);
			_specificationHandler.FinishCompositeRule();
			return this;
		}

		public IPropertySpecification<T, TReturn> AddRule(RuleComponent<T, TReturn> rule)
		{
			_specificationHandler.AddRule(rule);
			return this;
		}

		public IPropertySpecification<T, TReturn> Check(Expression<Func<TReturn, bool>> condition)
		{
			var _rule = new DynamicRule<T, TReturn>(condition);
			AddRule(_rule);
			return this;
		}

		/// <summary>
		/// This overload tests the whole object rather than the property value, e.g. a rule
		/// comparing two of its properties.
		/// </summary>
		public IPropertySpecification<T, TReturn> Check(Expression<Func<T, bool>> condition)
		{
			var _rule = new ClassDynamicRule<T, TReturn>(condition);
			AddRule(_rule);
			return this;
		}

		public IPropertySpecification<T, TReturn> DependsOnProperty<TRequiredPropertyType>(Expression<Func<T, TRequiredPropertyType>> property)
		{
			// The lambda body must be a plain member access such as x => x.StartDate; any other
			// body makes this cast throw InvalidCastException.
			var memberExpression = (MemberExpression)property.Body;
			string name = memberExpression.Member.Name;
			_specificationHandler.SpecifyPropertyDependency(name);
			return this;
		}

		public IPropertySpecification<T, TReturn> Required()
		{
			_specificationHandler.SetRequired();
			return this;
		}

		public IValuedConditionSpecification<T, TReturn> Case(Expression<Func<T, bool>> condition)
		{
			return new ValuedConditionSpecification<T, TReturn>(this, condition);
		}

		public IValuedConditionSpecification<T, TReturn> Case(System.Linq.Expressions.Expression<System.Func<TReturn, bool>> condition)
		{
			return new ValuedPropertyConditionSpecification<T, TReturn>(this, condition);
		}

		public string PropertyName
		{
			get { return _specificationHandler.PropertyName; }
			// Setting a name overrides the name taken from the accessor; setting null or empty
			// brings the accessor name back.
			internal set { _specificationHandler.PropertyName = value; }
		}
	}

	internal class PropertySpecificationHandler<T, TReturn> : IPropertySpecificationHandler<T>
	{
		private readonly Expression<Func<T, TReturn>> _fieldAccessor;
		private readonly IList<string> _propertyDependencies;
		private readonly IList<RuleComponent<T, TReturn>> _rules;
		/// <summary>
		/// The top of the stack is the innermost composite now taking new rules.
		/// </summary>
		private readonly Stack<RuleComposite<T, TReturn>> _compositeRules;
		private string _propertyName;

		public PropertySpecificationHandler(Expression<Func<T, TReturn>> fieldAccessor)
		{
			_fieldAccessor = fieldAccessor;
			_rules = new List<RuleComponent<T, TReturn>>();
			_propertyDependencies = new List<string>();
			_compositeRules = new Stack<RuleComposite<T, TReturn>>();
		}

		public string PropertyName
		{
			get
			{
				// With no explicit name, the accessor's member is used: for x => x.Email this
				// gives "Email".
				if (string.IsNullOrEmpty(_propertyName))
					return ((MemberExpression) _fieldAccessor.Body).Member.Name; 
				
				return _propertyName;
			}
			internal set { _propertyName = value; }
		}

		public void LateBind(T parentObject)
		{
			foreach (RuleComponent<T,TReturn> rule in _rules) 
			{
				rule.LateBind(parentObject);
			}
		}

		public bool Required { get; private set; }

		public IList<string> Dependencies
		{
			get { return _propertyDependencies; }
		}

		public System.Linq.Expressions.LambdaExpression FieldAccessor
		{
			get { return _fieldAccessor; }
		}

		public PropertyValidationSummary Validate(T objectToValidate)
		{
			// The accessor is compiled on every call, and each rule sees only the extracted value.
			TReturn value = _fieldAccessor.Compile().Invoke(objectToValidate);
			List<RuleOutcome> ruleOutcomeList = (from x in _rules select x.Validate(value)).ToList();

			// The property passes only if every outcome passed; with no rules, 0 == 0 and it
			// passes.
			bool isOverallSuccessful = (from x in ruleOutcomeList where x.Passed == true select x).Count() == ruleOutcomeList.Count;
			return new PropertyValidationSummary(PropertyName, isOverallSuccessful, ruleOutcomeList);
		}

		///<summary>
		/// Binds the last created rule (for this handler) to the newly created Composite Rule 
		/// which will be considered the actual created rule. This method basically nests a composite
		/// rule into another composite rule. This is recursive until the rules are finished.
		/// 
		/// Note how the FinishCompositeRule() pops the composite rule off the stack
		/// so that following rules are added one level up again.
		///</summary>
		public void PrepareCompositeRule()
		{

			// Nested case: the last child of the open composite is wrapped, and both are pushed
			// back so the new composite ends up on top. For Check(a).Then(s => s.Check(b).Then(t
			// => t.Check(c))), the composite around a holds the composite around b, which holds c.
			if (_compositeRules.Count > 0)
			{
				RuleComposite<T, TReturn> stackrule = _compositeRules.Pop();
				RuleComponent<T, TReturn> rule = stackrule.Rules.LastOrDefault();
				var compositeRule = new RuleComposite<T, TReturn>(rule);
				// Removing the last child and then appending the composite puts the composite
				// where that child stood.
				stackrule.Rules.Remove(rule);
				stackrule.Rules.Add(compositeRule);
				_compositeRules.Push(stackrule);
				_compositeRules.Push(compositeRule);
			}
			else
			{
				// With no rule added yet, LastOrDefault gives null, and the composite is built
				// around null.
				var rule = _rules.LastOrDefault();
				var compositeRule = new RuleComposite<T, TReturn>(rule);
				_rules.Remove(rule);
				_rules.Add(compositeRule);
				_compositeRules.Push(compositeRule);
			}
		}

		public void FinishCompositeRule()
		{
			// Must follow a PrepareCompositeRule call; on an empty stack Pop throws
			// InvalidOperationException.
			_compositeRules.Pop();
		}

		public IList<IMetadataProvider> GetMetadataProviders()
		{
			// Providers come from top-level rules that implement IMetadataProvider plus those that
			// top-level composites report; Union drops duplicates.
			List<IMetadataProvider> innerProviders = _rules.OfType<RuleComposite<T, TReturn>>().SelectMany(x => x.GetMetadataProviders()).ToList();
			var providers = _rules.OfType<IMetadataProvider>().Union(innerProviders);
			return providers.ToList();
		}

		public PropertySpecificationMetadata GetPropertyMetadata()
		{
			return new PropertySpecificationMetadata()
			{
				PropertyName = PropertyName,
				MetadataTree = _rules.Select(x => x.GetMetadata()).ToList(),
				Required = Required
			};
		}

		public void AddRule(RuleComponent<T, TReturn> rule)
		{
			if (_compositeRules.Count > 0)
			{
				// Pop and push leave the stack as it was, so the rule lands in the innermost open
				// composite.
				RuleComposite<T, TReturn> stackrule = _compositeRules.Pop();
				stackrule.AddRule(rule);
				_compositeRules.Push(stackrule);
				return;
			}

			_rules.Add(rule);
		}

		public void SpecificyCustomMessage(string message)
		{
			if (_compositeRules.Count > 0)
			{
				RuleComposite<T, TReturn> stackrule = _compositeRules.Pop();
				stackrule.SpecifyCustomMessage(message);
				_compositeRules.Push(stackrule);
				return;
			}
			_rules.Last().Message = message;
		}

		public void SpecificyCustomCode(string code)
		{
			if (_compositeRules.Count > 0)
			{
				RuleComposite<T, TReturn> stackrule = _compositeRules.Pop();
				stackrule.SpecifyCustomCode(code);
				_compositeRules.Push(stackrule);
				return;
			}
			_rules.Last().Code = code;
		}

		public void SpecifyPropertyDependency(string requiredPropertyName)
		{
			// Names are appended without a duplicate check.
			_propertyDependencies.Add(requiredPropertyName);
		}

		public void SetRequired()
		{
			// Once set, Required stays true; nothing here clears it.
			Required = true;
		}
	}
}
