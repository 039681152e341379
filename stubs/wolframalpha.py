#!/usr/bin/env python3
"""Stand-in for the Wolfram Alpha API's one endpoint (v2/query, plaintext XML), computed with sympy.

Usage: python3 stubs/wolframalpha.py PORT APPID
It listens on 127.0.0.1:PORT and accepts only APPID. DralaNia reaches it through Mono's proxy
setting (http_proxy=http://127.0.0.1:PORT), so the request path is the absolute URL.

- input "simplify A, B, ...": each part simplified (an equation side by side: True when both
  sides are equal, False when they differ by a number), all in one pod titled 'Result'.
- input "solve A, B, ...": one plaintext per solution, such as "x = -2". It solves for x where
  the equations hold x, else for the first letter in alphabetical order.
- podstate Result__Approximate form: decimal values written x≈0.666667; with
  Result__More digits too: 15 digits.
- Input it can't read: success='false' and no pods. Another appid: the error 'Invalid appid'.
"""
import re
import sys
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer
from urllib.parse import parse_qs, urlsplit
from xml.sax.saxutils import escape

import sympy
from sympy.parsing.sympy_parser import (convert_xor, implicit_multiplication, parse_expr,
                                        standard_transformations)
from sympy.printing.str import StrPrinter

TRANSFORMS = standard_transformations + (implicit_multiplication, convert_xor)
NAMES = {c: sympy.Symbol(c) for c in 'abcdfghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ'}
NAMES.update(e=sympy.E, pi=sympy.pi, ln=sympy.log, log=lambda x: sympy.log(x, 10),
             sin=sympy.sin, cos=sympy.cos, tan=sympy.tan, asin=sympy.asin, acos=sympy.acos,
             atan=sympy.atan, sqrt=sympy.sqrt, abs=sympy.Abs, pow=sympy.Pow, exp=sympy.exp)
FUNCTION_NAMES = {'log': 'ln', 'asin': 'arcsin', 'acos': 'arccos', 'atan': 'arctan'}


class MathPrinter(StrPrinter):
    """Writes what EnsureCleanVbNetNotation reads back: ^, ln, arcsin, e, π."""

    def _print_Pow(self, expr, rational=False):
        return super()._print_Pow(expr, rational).replace('**', '^')

    def _print_Function(self, expr):
        name = FUNCTION_NAMES.get(expr.func.__name__, expr.func.__name__)
        return name + '(' + self.stringify(expr.args, ', ') + ')'

    def _print_Exp1(self, expr):
        return 'e'

    def _print_Pi(self, expr):
        return 'π'

    def _print_ImaginaryUnit(self, expr):
        return 'i'


def write(expr):
    return MathPrinter().doprint(expr)


def parse(text):
    """Reads one part: 'lhs = rhs' gives a pair, an expression gives (expression, None)."""
    text = re.sub('[‐−–—]', '-', text).replace('π', ' pi ')
    text = re.sub('[A-Za-z]+', lambda m: m.group(0).lower() if m.group(0).lower() in NAMES and
                  len(m.group(0)) > 1 else m.group(0), text)
    sides = [parse_expr(s, local_dict=NAMES, transformations=TRANSFORMS) for s in text.split('=')]
    if len(sides) > 2:
        raise ValueError(text)
    return sides[0], (sides[1] if len(sides) == 2 else None)


def approximate(value, digits):
    return write(sympy.N(value, digits))


def simplify(parts, digits):
    results = []
    for lhs, rhs in parts:
        if rhs is None:
            value = sympy.simplify(lhs)
            results.append(approximate(value, digits) if digits else write(value))
            continue
        lhs, rhs = sympy.simplify(lhs), sympy.simplify(rhs)
        difference = sympy.simplify(lhs - rhs)
        if difference == 0:
            results.append('True')
        elif difference.is_number:
            results.append('False')
        elif digits:
            results.append(approximate(lhs, digits) + '≈' + approximate(rhs, digits))
        else:
            results.append(write(lhs) + ' = ' + write(rhs))
    return results


def solve(parts, digits):
    equations = [sympy.Eq(lhs, 0 if rhs is None else rhs) for lhs, rhs in parts]
    symbols = set().union(*(eq.free_symbols for eq in equations))
    if not symbols:
        raise ValueError('nothing to solve for')
    x = sympy.Symbol('x')
    unknown = x if x in symbols else sorted(symbols, key=lambda s: s.name)[0]
    solutions = sympy.solve(equations, unknown, dict=True)
    if not solutions:
        return ['(no solutions exist)']
    if digits:
        return [f'{unknown}≈{approximate(s[unknown], digits)}' for s in solutions]
    return [f'{unknown} = {write(s[unknown])}' for s in solutions]


def answer(query):
    """The XML page for one query's parameters."""
    appid = query.get('appid', [''])[0]
    if appid != ACCEPTED_APPID:
        return ("<?xml version='1.0' encoding='UTF-8'?>\n<queryresult success='false'\n"
                "    error='true'\n    numpods='0'\n    version='2.6'>\n"
                " <error>\n  <code>1</code>\n  <msg>Invalid appid</msg>\n </error>\n</queryresult>\n")
    podstates = query.get('podstate', [])
    digits = 0
    if 'Result__Approximate form' in podstates:
        digits = 15 if 'Result__More digits' in podstates else 6
    text = query.get('input', [''])[0]
    command, _, rest = text.partition(' ')
    try:
        parts = [parse(part) for part in rest.split(',') if part.strip()]
        if command == 'simplify' and parts:
            results = simplify(parts, digits)
        elif command == 'solve' and parts:
            results = solve(parts, digits)
        else:
            raise ValueError(text)
    except Exception:
        results = []
    head = (f"<?xml version='1.0' encoding='UTF-8'?>\n<queryresult success='{'true' if results else 'false'}'\n"
            f"    error='false'\n    numpods='{1 if results else 0}'\n    timedout=''\n"
            "    timedoutpods=''\n    version='2.6'>\n")
    if not results:
        return head + '</queryresult>\n'
    subpods = ''.join(f" <subpod title=''>\n  <plaintext>{escape(r)}</plaintext>\n </subpod>\n" for r in results)
    return (head + f" <pod title='Result' scanner='Simplification' id='Result' numsubpods='{len(results)}'>\n"
            + subpods + ' </pod>\n</queryresult>\n')


class Handler(BaseHTTPRequestHandler):
    def do_GET(self):
        url = urlsplit(self.path)
        if not url.path.endswith('/v2/query'):
            self.send_error(404)
            return
        body = answer(parse_qs(url.query)).encode('utf-8')
        self.send_response(200)
        self.send_header('Content-Type', 'text/xml; charset=utf-8')
        self.send_header('Content-Length', str(len(body)))
        self.end_headers()
        self.wfile.write(body)

    def log_message(self, format, *args):
        pass


if __name__ == '__main__':
    ACCEPTED_APPID = sys.argv[2]
    ThreadingHTTPServer(('127.0.0.1', int(sys.argv[1])), Handler).serve_forever()
